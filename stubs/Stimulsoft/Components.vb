' Stand-in for Stimulsoft Reports: the report components (pages, bands, texts, sub-reports, primitives,
' watermarks) and text formats. Texts raise GetValue when StiReport.Render reaches them.
Imports System.Collections.Generic
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Components.TextFormats
Imports Stimulsoft.Report.Events

Namespace Stimulsoft.Report.Components
    ''' <summary>Gives a stored text its final value (see StiSimpleText.SetText).</summary>
    Public Delegate Function StiGetValue(ByVal sender As StiComponent) As String

    Public Enum StiSystemTextType
        Expression = 1
        Totals = 2
        SystemVariables = 3
    End Enum

    Public Class StiMargins
        Friend ReadOnly Left, Right, Top, Bottom As Double

        Public Sub New(ByVal left As Double, ByVal right As Double, ByVal top As Double, ByVal bottom As Double)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
    End Class

    Public MustInherit Class StiComponent
        Public Property Name As String
        Public Property Guid As String
        Public Property ClientRectangle As RectangleD
        Public Property Border As StiBorder
        Public Property Brush As StiBrush
        Public Property Interaction As Object
        Public Property Page As StiPage
        Public Property Parent As StiContainer
        Public Property CanGrow As Boolean
        Public Property CanShrink As Boolean
        Public Property CanBreak As Boolean

        ''' <summary>Raised once before the first pass of the component.</summary>
        Public Event BeginRender As EventHandler
        ''' <summary>Raised before each pass (once per row for a data band).</summary>
        Public Event Rendering As EventHandler
        ''' <summary>Raised once after the last pass (after the footers for a data band).</summary>
        Public Event EndRender As EventHandler

        Friend Sub InvokeBeginRender()
            RaiseEvent BeginRender(Me, EventArgs.Empty)
        End Sub

        Friend Sub InvokeRendering()
            RaiseEvent Rendering(Me, EventArgs.Empty)
        End Sub

        Friend Sub InvokeEndRender()
            RaiseEvent EndRender(Me, EventArgs.Empty)
        End Sub
    End Class

    Public MustInherit Class StiContainer
        Inherits StiComponent

        Public ReadOnly Property Components As New List(Of StiComponent)
    End Class

    Public Class StiPage
        Inherits StiContainer

        Public Property PageHeight As Double
        Public Property PageWidth As Double
        Public Property Margins As StiMargins
        Public Property ExcelSheetValue As Object
        Public Property Report As StiReport
        Public Property Watermark As StiWatermark
    End Class

    Public Class StiPanel
        Inherits StiContainer
    End Class

    Public MustInherit Class StiBand
        Inherits StiContainer
    End Class

    Public Class StiReportTitleBand
        Inherits StiBand
    End Class

    Public Class StiPageFooterBand
        Inherits StiBand
    End Class

    Public Class StiHeaderBand
        Inherits StiBand

        Public Property PrintIfEmpty As Boolean
        Public Property ComponentStyle As String
    End Class

    Public Class StiFooterBand
        Inherits StiBand

        Public Property PrintIfEmpty As Boolean
    End Class

    Public Class StiDataBand
        Inherits StiBand

        ''' <summary>Guid of the business object whose rows this band repeats over; none = one pass.</summary>
        Public Property BusinessObjectGuid As String
        Public Property DataSourceName As String
        Public Property DataRelationName As String
        Public Property MasterComponent As StiComponent
        Public Property Sort As String()
        Public Property EvenStyle As String
        Public Property KeepChildTogether As Boolean
        Public Property KeepDetailsTogether As Boolean
        Public Property PrintIfDetailEmpty As Boolean
        Public Property PrintOnAllPages As Boolean
    End Class

    ''' <summary>Renders the page whose Guid is SubReportPageGuid in its place.</summary>
    Public Class StiSubReport
        Inherits StiComponent

        Public Property SubReportPageGuid As String
    End Class

    Public Class StiHorizontalLinePrimitive
        Inherits StiComponent

        Public Property Color As Global.System.Windows.Media.Color
        Public Property StartCap As StiCap
        Public Property EndCap As StiCap
    End Class

    Public Class StiWatermark
        Public Property Angle As Single
        Public Property Enabled As Boolean
        Public Property Font As Global.System.Drawing.Font
        Public Property Image As Object
        Public Property ImageMultipleFactor As Double
        Public Property ImageStretch As Boolean
        Public Property ImageTransparency As Integer
        Public Property ShowBehind As Boolean
        Public Property ShowImageBehind As Boolean
        Public Property TextBrush As StiBrush
    End Class

    Public MustInherit Class StiSimpleText
        Inherits StiComponent

        ''' <summary>Raised for each rendered copy; every subscriber runs in turn on one args object, the last value wins.</summary>
        Public Event GetValue As StiGetValueEventHandler

        ''' <summary>The text of the latest rendered copy.</summary>
        Public Property TextValue As String

        Friend Renderer As StiReport

        ''' <summary>Gives every rendered copy still holding a StoreToPrinted placeholder its final text.</summary>
        Public Sub SetText(ByVal getValue As StiGetValue)
            If Renderer IsNot Nothing Then Renderer.ResolveStored(Me, getValue)
        End Sub

        Friend Sub InvokeGetValue(ByVal e As StiGetValueEventArgs)
            RaiseEvent GetValue(Me, e)
        End Sub
    End Class

    Public Class StiText
        Inherits StiSimpleText

        Public Property Font As Global.System.Drawing.Font
        Public Property TextBrush As StiBrush
        Public Property Margins As StiMargins
        Public Property TextOptions As StiTextOptions
        Public Property HorAlignment As StiTextHorAlignment
        Public Property VertAlignment As StiVertAlignment
        Public Property TextFormat As StiFormatService = New StiGeneralFormatService()
        Public Property Indicator As Object
        Public Property Type As StiSystemTextType
        Public Property OnlyText As Boolean
        Public Property Editable As Boolean
    End Class
End Namespace

Namespace Stimulsoft.Report.Components.TextFormats
    Public MustInherit Class StiFormatService
        Public MustOverride Function Format(ByVal value As Object) As String

        Protected Shared Function IsNull(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function
    End Class

    ''' <summary>No format: the value's own text.</summary>
    Public Class StiGeneralFormatService
        Inherits StiFormatService

        Public Overrides Function Format(ByVal value As Object) As String
            If IsNull(value) Then Return ""
            Return value.ToString()
        End Function
    End Class

    ''' <summary>A .NET format string ("0.00") applied to numbers and dates; other values pass through.</summary>
    Public Class StiCustomFormatService
        Inherits StiFormatService

        Private ReadOnly stringFormat As String

        Public Sub New(ByVal stringFormat As String)
            Me.stringFormat = stringFormat
        End Sub

        Public Overrides Function Format(ByVal value As Object) As String
            If IsNull(value) Then Return ""
            If TypeOf value Is IFormattable Then Return CType(value, IFormattable).ToString(stringFormat, Nothing)
            Return value.ToString()
        End Function
    End Class

    ''' <summary>A date format ("d" = short date); empty values print nullDisplay, non-dates pass through.</summary>
    Public Class StiDateFormatService
        Inherits StiFormatService

        Private ReadOnly stringFormat, nullDisplay As String

        Public Sub New(ByVal stringFormat As String, ByVal nullDisplay As String)
            Me.stringFormat = stringFormat
            Me.nullDisplay = nullDisplay
        End Sub

        Public Overrides Function Format(ByVal value As Object) As String
            If IsNull(value) Then Return nullDisplay
            If TypeOf value Is Date Then Return CDate(value).ToString(stringFormat)
            Return value.ToString()
        End Function
    End Class
End Namespace
