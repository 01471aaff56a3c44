Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports System.Windows.Media
Imports System.Windows
Imports Stimulsoft.Report.Dictionary

''' <summary>
''' Builds a one-page report in code with two bands: a header band whose text shows a fixed caption,
''' and a data band bound to the TEST business object that prints one centered text per record.
''' InitializeComponent creates each component, attaches the GetValue handlers and sets page and
''' parent links. It then fills the component collections and registers TTTT in the report
''' dictionary. Supplied data reaches the printed text through TTTT.TEST.Name.
''' </summary>
Public Class Report3
    Inherits Stimulsoft.Report.StiReport

    Public Page1 As Stimulsoft.Report.Components.StiPage
    Public HeaderBand1 As Stimulsoft.Report.Components.StiHeaderBand
    Public Text1 As Stimulsoft.Report.Components.StiText
    Public DataT As Stimulsoft.Report.Components.StiDataBand
    Public DataTEST_Name As Stimulsoft.Report.Components.StiText
    Public Page1_Watermark As Stimulsoft.Report.Components.StiWatermark
    Public Report3_PrinterSettings As Stimulsoft.Report.Print.StiPrinterSettings
    ''' <summary>
    ''' Created first in InitializeComponent and added to Dictionary.BusinessObjects at its end.
    ''' DataTEST_Name__GetValue reads the current record through it.
    ''' </summary>
    Public TTTT As Report3.TTTTBusinessObject

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the same constant caption on every call, so the header text never depends on data.
    ''' </summary>
    Public Sub Text1__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "当前用户"
    End Sub

    Public Sub DataTEST_Name__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Runs once for each DataT row and reads Name from the current TEST record.
        e.Value = [ToString](sender, TTTT.TEST.Name, True)
    End Sub

    Private Sub InitializeComponent()
        Me.TTTT = New Report3.TTTTBusinessObject
        NeedsCompiling = False
        CalculationMode = Stimulsoft.Report.StiCalculationMode.Interpretation
        EngineVersion = Stimulsoft.Report.Engine.StiEngineVersion.EngineV2
        ReferencedAssemblies = New String(7) {"System.Dll", "System.Drawing.Dll", "System.Windows.Forms.Dll", "System.Data.Dll", "System.Xml.Dll", "Stimulsoft.Controls.Dll", "Stimulsoft.Base.Dll", "Stimulsoft.Report.Dll"}
        ReportAlias = "Report3"
        ReportChanged = New System.DateTime(2012, 2, 8, 12, 50, 16, 203)
        ReportCreated = New System.DateTime(2012, 9, 27, 13, 31, 9, 187)
        ReportFile = "D:\work\LoginEnter\LoginEnter\Report\"
        ReportGuid = "fa48768eebf04b6eaa6beb946d424d51"
        ReportName = "Report3"
        ReportUnit = Stimulsoft.Report.StiReportUnitType.Centimeters
        ReportVersion = "2011.2.1100"""
        ScriptLanguage = Stimulsoft.Report.StiReportLanguageType.VB
        Page1 = New Stimulsoft.Report.Components.StiPage
        Page1.Guid = "1e476896a30943538005cf0687d15c62"
        Page1.Name = "Page1"
        Page1.PageHeight = CType(29.7, Double)
        Page1.PageWidth = CType(21, Double)
        Page1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), CType(2, Double), Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), False)
        Page1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
        Me.HeaderBand1 = New Stimulsoft.Report.Components.StiHeaderBand
        Me.HeaderBand1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(CType(0, Double), CType(0.4, Double), CType(19, Double), CType(0.8, Double))
        Me.HeaderBand1.Name = "HeaderBand1"
        Me.HeaderBand1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), CType(1, Double), Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), False)
        Me.HeaderBand1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
        Me.Text1 = New Stimulsoft.Report.Components.StiText
        Me.Text1.CanGrow = True
        Me.Text1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(CType(0, Double), CType(0, Double), CType(4, Double), CType(0.8, Double))
        Me.Text1.Name = "Text1"
        AddHandler Me.Text1.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Text1__GetValue)
        Me.Text1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), CType(1, Double), Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), False)
        Me.Text1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
        Me.Text1.Font = New System.Drawing.Font("Arial Unicode MS", 11.0!)
        Me.Text1.Guid = Nothing
        Me.Text1.Indicator = Nothing
        Me.Text1.Interaction = Nothing
        Me.Text1.Margins = New Stimulsoft.Report.Components.StiMargins(CType(0, Double), CType(0, Double), CType(0, Double), CType(0, Double))
        Me.Text1.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
        Me.Text1.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, CType(0, Single), System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.HeaderBand1.Guid = Nothing
        Me.HeaderBand1.Interaction = Nothing
        Me.DataT = New Stimulsoft.Report.Components.StiDataBand
        Me.DataT.BusinessObjectGuid = "1da4c73b419747239bc3f9ab7afb14e7"
        Me.DataT.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(CType(0, Double), CType(2, Double), CType(19, Double), CType(0.8, Double))
        Me.DataT.Name = "DataT"
        Me.DataT.Sort = New String(-1) {}
        Me.DataT.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), CType(1, Double), Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), False)
        Me.DataT.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
        Me.DataTEST_Name = New Stimulsoft.Report.Components.StiText
        Me.DataTEST_Name.CanGrow = True
        Me.DataTEST_Name.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(CType(0, Double), CType(0, Double), CType(19, Double), CType(0.8, Double))
        Me.DataTEST_Name.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.DataTEST_Name.Name = "DataTEST_Name"
        AddHandler Me.DataTEST_Name.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf DataTEST_Name__GetValue)
        Me.DataTEST_Name.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataTEST_Name.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), CType(1, Double), Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), False)
        Me.DataTEST_Name.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
        Me.DataTEST_Name.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.DataTEST_Name.Guid = Nothing
        Me.DataTEST_Name.Indicator = Nothing
        Me.DataTEST_Name.Interaction = Nothing
        Me.DataTEST_Name.Margins = New Stimulsoft.Report.Components.StiMargins(CType(0, Double), CType(0, Double), CType(0, Double), CType(0, Double))
        Me.DataTEST_Name.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
        Me.DataTEST_Name.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, CType(0, Single), System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.DataT.DataSourceName = Nothing
        Me.DataT.Guid = Nothing
        Me.DataT.Interaction = Nothing
        Me.DataT.MasterComponent = Nothing
        Page1.ExcelSheetValue = Nothing
        Page1.Interaction = Nothing
        Page1.Margins = New Stimulsoft.Report.Components.StiMargins(CType(1, Double), CType(1, Double), CType(1, Double), CType(1, Double))
        Me.Page1_Watermark = New Stimulsoft.Report.Components.StiWatermark
        Me.Page1_Watermark.Font = New System.Drawing.Font("Arial Unicode MS", 100.0!)
        Me.Page1_Watermark.Image = Nothing
        Me.Page1_Watermark.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(50, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
        Me.Report3_PrinterSettings = New Stimulsoft.Report.Print.StiPrinterSettings
        PrinterSettings = Report3_PrinterSettings
        Page1.Report = Me
        Page1.Watermark = Page1_Watermark
        Me.HeaderBand1.Page = Page1
        Me.HeaderBand1.Parent = Page1
        Me.Text1.Page = Page1
        Me.Text1.Parent = HeaderBand1
        Me.DataT.Page = Page1
        Me.DataT.Parent = Page1
        Me.DataTEST_Name.Page = Page1
        Me.DataTEST_Name.Parent = DataT
        Me.HeaderBand1.Components.Clear()
        Me.HeaderBand1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.Text1})
        Me.DataT.Components.Clear()
        Me.DataT.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.DataTEST_Name})
        Page1.Components.Clear()
        Page1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.HeaderBand1, Me.DataT})
        Pages.Clear()
        Pages.AddRange(New Stimulsoft.Report.Components.StiPage() {Page1})
        Dictionary.BusinessObjects.Add(TTTT)
    End Sub

    ''' <summary>
    ''' The names TTTT, TEST and the Name column are what supplied data is matched against, so
    ''' renaming any of them breaks that match.
    ''' </summary>
    Public Class TTTTBusinessObject
        Inherits Stimulsoft.Report.Dictionary.StiBusinessObject

        Public TEST As TTTTBusinessObject.TESTBusinessObject

        Public Sub New()
            ' Registers under name, alias and category "TTTT" with its own GUID. TEST is then
            ' added as its nested child object.
            MyBase.New("TTTT", "TTTT", "TTTT", "6b44baa7c506411bbdf122ab9fe52e16")
            Me.TEST = New TTTTBusinessObject.TESTBusinessObject
            ' Gives TEST one String column, "Name", which the Name property reads back.
            Me.TEST.Columns.AddRange(New Stimulsoft.Report.Dictionary.StiDataColumn() {New Stimulsoft.Report.Dictionary.StiDataColumn("Name", "Name", "Name", GetType(String))})
            Me.BusinessObjects.Add(Me.TEST)
        End Sub

        Public Class TESTBusinessObject
            Inherits Stimulsoft.Report.Dictionary.StiBusinessObject

            Public Sub New()
                ' This GUID must equal DataT.BusinessObjectGuid, which is what binds the data band
                ' to this object, so change both together.
                MyBase.New("", "TEST", "TEST", "1da4c73b419747239bc3f9ab7afb14e7")
            End Sub

            Public Overridable ReadOnly Property Name() As String
                Get
                    ' Reads the current record's Name value through the indexer and converts it to
                    ' String with ChangeType before returning it.
                    Return CType(Stimulsoft.Report.StiReport.ChangeType(Me("Name"), GetType(String), True), String)
                End Get
            End Property

        End Class

    End Class
End Class
