' Stand-in for Stimulsoft Reports: StiReport (report settings, business-object registration, Render) and
' the rendered result. Render lays the bands out top to bottom on pages of the first page's height and keeps
' each rendered text's final string; it draws nothing.
Imports System.Collections.Generic
Imports System.Linq
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Events

Namespace Stimulsoft.Report
    Public Enum StiCalculationMode
        Interpretation = 0
        Compilation = 1
    End Enum

    ''' <summary>
    ''' Only Centimeters is declared in this stub. The library's enum also has hundredths of an
    ''' inch, inches and millimeters, so other unit values have no name here.
    ''' </summary>
    Public Enum StiReportUnitType
        Centimeters = 0
    End Enum

    ''' <summary>
    ''' Only VB is declared here, with the library's value of 1. The library's C# member is missing,
    ''' so a report cannot be set to C# script in this stub.
    ''' </summary>
    Public Enum StiReportLanguageType
        VB = 1
    End Enum

    Public Enum StiStyleCode
        None = 0
    End Enum

    Public MustInherit Class StiBaseStyle
    End Class

    Public Class StiStyle
        Inherits StiBaseStyle

        Public Property Name As String
        Public Property Description As String
        Public Property HorAlignment As StiTextHorAlignment
        Public Property VertAlignment As StiVertAlignment
        Public Property StyleCode As StiStyleCode
        Public Property Border As StiBorder
        Public Property Brush As StiBrush
        Public Property TextBrush As StiBrush
        Public Property Font As Global.System.Drawing.Font
        Public Property Image As Object
    End Class

    ''' <summary>One text of a rendered page: the component, the layout line it sits on and its final string.</summary>
    Public Class StiRenderedText
        Public ReadOnly Property Component As StiSimpleText
        Public ReadOnly Property Line As Integer
        Public Property Text As String
        Friend Stored As Boolean

        Friend Sub New(ByVal component As StiSimpleText, ByVal line As Integer, ByVal text As String, ByVal stored As Boolean)
            Me.Component = component
            Me.Line = line
            Me.Text = text
            Me.Stored = stored
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Component.Name
            End Get
        End Property
    End Class

    Public Class StiRenderedPage
        Public ReadOnly Property Number As Integer
        ''' <summary>The page's texts in rendering order.</summary>
        Public ReadOnly Property Texts As New List(Of StiRenderedText)
        Friend LineCount As Integer

        Friend Sub New(ByVal number As Integer)
            Me.Number = number
        End Sub

        ''' <summary>One string per layout line holding any text: the line's texts joined by " | ".</summary>
        Public Function Lines() As List(Of String)
            Dim result As New List(Of String)
            For Each g In Texts.GroupBy(Function(t) t.Line)
                If g.Any(Function(t) t.Text <> "") Then result.Add(String.Join(" | ", g.Select(Function(t) t.Text)))
            Next
            Return result
        End Function
    End Class

    Public Class StiReport
        Public Property NeedsCompiling As Boolean
        Public Property CalculationMode As StiCalculationMode
        Public Property EngineVersion As Global.Stimulsoft.Report.Engine.StiEngineVersion
        Public Property ReferencedAssemblies As String()
        Public Property ReportAlias As String
        Public Property ReportChanged As Date
        Public Property ReportCreated As Date
        Public Property ReportFile As String
        Public Property ReportGuid As String
        Public Property ReportName As String
        Public Property ReportUnit As StiReportUnitType
        Public Property ReportVersion As String
        Public Property ScriptLanguage As StiReportLanguageType
        Public Property PrinterSettings As Global.Stimulsoft.Report.Print.StiPrinterSettings
        Public Property AggregateFunctions As Object()
        Public ReadOnly Property Pages As New List(Of StiPage)
        Public ReadOnly Property Styles As New List(Of StiBaseStyle)
        Public ReadOnly Property Dictionary As New Global.Stimulsoft.Report.Dictionary.StiDictionary()

        ''' <summary>The pages of the last Render, each holding its texts' final strings in order.</summary>
        Public ReadOnly Property RenderedPages As New List(Of StiRenderedPage)

        ''' <summary>Raised after the last page, when the page count is known.</summary>
        Public Event EndRender As EventHandler

        Private Const PageNofMPlaceholder As String = "#%#{PageNofM}"
        Private ReadOnly registered As New Global.System.Collections.Generic.Dictionary(Of String, Object)
        Private currentPage As StiRenderedPage
        Private pageNumber As Integer
        Private mainPage As StiPage
        Private usedHeight, freeHeight As Double

        ''' <summary>
        ''' This stub ignores the category and keys registrations by name alone, so a second object
        ''' under the same name replaces the first, even in another category. The library keeps the
        ''' category with each registered object. Render later looks these values up by each
        ''' dictionary business object's ObjectName.
        ''' </summary>
        Public Sub RegBusinessObject(ByVal category As String, ByVal name As String, ByVal value As Object)
            registered(name) = value
        End Sub

        Public Shared Function ChangeType(ByVal value As Object, ByVal conversionType As Type, ByVal convertNulls As Boolean) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse
               (TypeOf value Is String AndAlso CStr(value).Trim() = "" AndAlso conversionType IsNot GetType(String)) Then
                If Not convertNulls Then Return value
                If conversionType Is GetType(String) Then Return ""
                If conversionType.IsValueType Then Return Activator.CreateInstance(conversionType)
                Return Nothing
            End If
            If conversionType Is GetType(Object) OrElse conversionType.IsInstanceOfType(value) Then Return value
            If conversionType Is GetType(String) Then Return value.ToString()
            Return Convert.ChangeType(value, conversionType)
        End Function

        Public Overloads Function ToString(ByVal sender As Object, ByVal value As Object, ByVal allowExcelCheck As Boolean) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Return value.ToString()
        End Function

        Public Function CheckExcelValue(ByVal sender As Object, ByVal value As Object) As Object
            Return value
        End Function

        ''' <summary>"Page n of m" for the page being rendered or resolved (m = pages so far until Render ends).</summary>
        Public ReadOnly Property PageNofM As String
            Get
                ' The wording is fixed English in this stub. The library takes its "Page n of m"
                ' text from the current localization.
                Return "Page " & pageNumber & " of " & RenderedPages.Count
            End Get
        End Property

        ''' <summary>
        ''' Renders every page that no sub-report shows: report title bands first, then the other bands in
        ''' order (a data band with the header bands before it and footer bands after it: BeginRender, headers,
        ''' Rendering + texts per row of its business object, footers, EndRender), sub-reports in place; page
        ''' footers and loose texts of the page close every rendered page. Then the report's EndRender.
        ''' </summary>
        Public Sub Render()
            ' Render here compiles nothing and reads none of CalculationMode, NeedsCompiling or
            ' ScriptLanguage. The library's Render compiles the report's script first when the
            ' report runs in compilation mode.
            RenderedPages.Clear()
            For Each bo In Dictionary.BusinessObjects
                Dim value As Object = Nothing
                registered.TryGetValue(bo.ObjectName, value)
                bo.Current = value
            Next
            Dim shown As New List(Of String)
            For Each p In Pages
                For Each s In Descendants(p).OfType(Of StiSubReport)()
                    shown.Add(s.SubReportPageGuid)
                Next
            Next
            For Each p In Pages
                If p.Guid IsNot Nothing AndAlso shown.Contains(p.Guid) Then Continue For
                mainPage = p
                freeHeight = Double.MaxValue
                If p.PageHeight > 0 Then
                    freeHeight = p.PageHeight
                    If p.Margins IsNot Nothing Then freeHeight -= p.Margins.Top + p.Margins.Bottom
                    For Each f In p.Components.OfType(Of StiPageFooterBand)()
                        freeHeight -= f.ClientRectangle.Height
                    Next
                End If
                NewPage()
                RenderPage(p, True)
                FinishPage()
            Next
            RaiseEvent EndRender(Me, EventArgs.Empty)
            For Each pg In RenderedPages
                pageNumber = pg.Number
                For Each t In pg.Texts
                    If t.Stored AndAlso t.Text.Contains(PageNofMPlaceholder) Then t.Text = t.Text.Replace(PageNofMPlaceholder, PageNofM)
                Next
            Next
        End Sub

        Friend Sub ResolveStored(ByVal text As StiSimpleText, ByVal getValue As StiGetValue)
            Dim rendering As Integer = pageNumber
            For Each pg In RenderedPages
                For Each t In pg.Texts
                    If t.Stored AndAlso t.Component Is text Then
                        pageNumber = pg.Number
                        t.Text = getValue(text)
                        t.Stored = False
                        text.TextValue = t.Text
                    End If
                Next
            Next
            pageNumber = rendering
        End Sub

        Private Shared Function Descendants(ByVal c As StiComponent) As List(Of StiComponent)
            Dim result As New List(Of StiComponent)
            If TypeOf c Is StiContainer Then
                For Each child In CType(c, StiContainer).Components
                    result.Add(child)
                    result.AddRange(Descendants(child))
                Next
            End If
            Return result
        End Function

        Private Sub NewPage()
            currentPage = New StiRenderedPage(RenderedPages.Count + 1)
            RenderedPages.Add(currentPage)
            pageNumber = currentPage.Number
            usedHeight = 0
        End Sub

        Private Sub FinishPage()
            For Each c In mainPage.Components
                If TypeOf c Is StiPageFooterBand OrElse Not TypeOf c Is StiBand Then
                    c.InvokeBeginRender()
                    c.InvokeRendering()
                    EmitTexts(c)
                    c.InvokeEndRender()
                End If
            Next
        End Sub

        ''' <summary>The flowing bands of a page; the page footers and loose texts of the main page are left to FinishPage.</summary>
        Private Sub RenderPage(ByVal page As StiPage, ByVal main As Boolean)
            Dim flow As New List(Of StiComponent)(page.Components.OfType(Of StiReportTitleBand)())
            For Each c In page.Components
                If TypeOf c Is StiReportTitleBand Then Continue For
                If main AndAlso (TypeOf c Is StiPageFooterBand OrElse Not TypeOf c Is StiBand) Then Continue For
                flow.Add(c)
            Next
            Dim i As Integer = 0
            While i < flow.Count
                Dim headers As New List(Of StiComponent)
                While i < flow.Count AndAlso TypeOf flow(i) Is StiHeaderBand
                    headers.Add(flow(i))
                    i += 1
                End While
                If i < flow.Count AndAlso TypeOf flow(i) Is StiDataBand Then
                    Dim band As StiDataBand = CType(flow(i), StiDataBand)
                    i += 1
                    Dim footers As New List(Of StiComponent)
                    While i < flow.Count AndAlso TypeOf flow(i) Is StiFooterBand
                        footers.Add(flow(i))
                        i += 1
                    End While
                    RenderDataBand(band, headers, footers)
                ElseIf headers.Count > 0 Then
                    headers.ForEach(AddressOf RenderOnce)
                Else
                    RenderOnce(flow(i))
                    i += 1
                End If
            End While
        End Sub

        Private Sub RenderOnce(ByVal band As StiComponent)
            band.InvokeBeginRender()
            RenderPass(band)
            band.InvokeEndRender()
        End Sub

        Private Sub RenderDataBand(ByVal band As StiDataBand, ByVal headers As List(Of StiComponent), ByVal footers As List(Of StiComponent))
            Dim path As List(Of Global.Stimulsoft.Report.Dictionary.StiBusinessObject) = FindObject(Dictionary.BusinessObjects, band.BusinessObjectGuid)
            band.InvokeBeginRender()
            headers.ForEach(AddressOf RenderOnce)
            If path Is Nothing Then
                RenderPass(band)
            Else
                Dim bo = path(path.Count - 1)
                Dim source As Object = Nothing
                If path.Count = 1 Then
                    registered.TryGetValue(bo.ObjectName, source)
                Else
                    source = Global.Stimulsoft.Report.Dictionary.StiBusinessObject.ReadMember(path(path.Count - 2).Current, bo.ObjectName)
                End If
                For Each row In Global.Stimulsoft.Report.Dictionary.StiBusinessObject.RowsOf(source)
                    bo.Current = row
                    RenderPass(band)
                Next
            End If
            footers.ForEach(AddressOf RenderOnce)
            band.InvokeEndRender()
        End Sub

        Private Shared Function FindObject(ByVal list As List(Of Global.Stimulsoft.Report.Dictionary.StiBusinessObject), ByVal guid As String) As List(Of Global.Stimulsoft.Report.Dictionary.StiBusinessObject)
            If String.IsNullOrEmpty(guid) Then Return Nothing
            For Each bo In list
                If bo.ObjectGuid = guid Then Return New List(Of Global.Stimulsoft.Report.Dictionary.StiBusinessObject) From {bo}
                Dim path = FindObject(bo.BusinessObjects, guid)
                If path IsNot Nothing Then
                    path.Insert(0, bo)
                    Return path
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>One pass of a band: a new page first if it does not fit, then its texts, then its sub-reports.</summary>
        Private Sub RenderPass(ByVal band As StiComponent)
            Dim subReports = Descendants(band).OfType(Of StiSubReport)().ToList()
            Dim height As Double = If(subReports.Count > 0, 0, band.ClientRectangle.Height)
            If usedHeight > 0 AndAlso usedHeight + height > freeHeight Then
                FinishPage()
                NewPage()
            End If
            band.InvokeRendering()
            EmitTexts(band)
            usedHeight += height
            For Each s In subReports
                Dim page = Pages.FirstOrDefault(Function(p) p.Guid = s.SubReportPageGuid)
                If page IsNot Nothing Then RenderPage(page, False)
            Next
        End Sub

        ''' <summary>
        ''' Raises GetValue for each text of the component in reading order (texts whose tops differ by less
        ''' than 0.25 unit share a line, left to right) and adds the final strings to the current page.
        ''' </summary>
        Private Sub EmitTexts(ByVal c As StiComponent)
            Dim texts As New List(Of StiSimpleText)
            If TypeOf c Is StiSimpleText Then texts.Add(CType(c, StiSimpleText))
            texts.AddRange(Descendants(c).OfType(Of StiSimpleText)())
            Dim lines As New List(Of List(Of StiSimpleText))
            Dim top As Double
            For Each t In texts.OrderBy(Function(x) x.ClientRectangle.Y)
                If lines.Count = 0 OrElse t.ClientRectangle.Y - top >= 0.25 Then
                    lines.Add(New List(Of StiSimpleText))
                    top = t.ClientRectangle.Y
                End If
                lines(lines.Count - 1).Add(t)
            Next
            For Each line In lines
                currentPage.LineCount += 1
                For Each t In line.OrderBy(Function(x) x.ClientRectangle.X)
                    Dim e As New StiGetValueEventArgs()
                    t.Renderer = Me
                    t.InvokeGetValue(e)
                    Dim s As String = If(e.Value Is Nothing, "", e.Value.ToString())
                    t.TextValue = s
                    currentPage.Texts.Add(New StiRenderedText(t, currentPage.LineCount, s, e.StoreToPrinted))
                Next
            Next
        End Sub
    End Class
End Namespace
