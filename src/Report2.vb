Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

''' <summary>
''' Report whose whole layout is built in code by InitializeComponent, with NeedsCompiling set to
''' False so the report runs with the GetValue handlers wired here.
''' </summary>
Public Class Report2
    Inherits Stimulsoft.Report.StiReport

    Public Page1 As Stimulsoft.Report.Components.StiPage
    Public HeaderBand1 As Stimulsoft.Report.Components.StiHeaderBand
    ''' <summary>
    ''' Header cells share x-offsets and widths with the data cells (0 and 9.6 cm wide, 9.6 and 9.4
    ''' cm wide), adding up to 19 cm: the 21 cm page minus 1 cm margins each side. Change them
    ''' together.
    ''' </summary>
    Public Text1 As Stimulsoft.Report.Components.StiText
    Public Text2 As Stimulsoft.Report.Components.StiText
    ''' <summary>
    ''' Drawn 2 cm down, below the header band that spans 0.4 to 1.2 cm; CanGrow on both its cells
    ''' lets a row grow taller than 0.8 cm for long text.
    ''' </summary>
    Public Data1 As Stimulsoft.Report.Components.StiDataBand
    Public DataDataT_Name As Stimulsoft.Report.Components.StiText
    Public DataDataT_Age As Stimulsoft.Report.Components.StiText
    ''' <summary>
    ''' Uses 100-point Arial and no image, and is attached to Page1 near the end of
    ''' InitializeComponent.
    ''' </summary>
    Public Page1_Watermark As Stimulsoft.Report.Components.StiWatermark
    Public Report_PrinterSettings As Stimulsoft.Report.Print.StiPrinterSettings
    ''' <summary>
    ''' Root business object, created first in InitializeComponent and added to
    ''' Dictionary.BusinessObjects last, after the pages are built.
    ''' </summary>
    Public DataBase As DataBaseBusinessObject

    ''' <summary>
    ''' Every component field stays Nothing until InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' The header label is a constant supplied through GetValue, not a stored text property.
    ''' </summary>
    Public Sub Text1__GetValue(ByVal sender As System.Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Name"
    End Sub

    Public Sub Text2__GetValue(ByVal sender As System.Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Age"
    End Sub

    Public Sub DataDataT_Name__GetValue(ByVal sender As System.Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Runs once per record while Data1 repeats.
        e.Value = ToString(sender, DataBase.DataT.Name, True)
    End Sub

    ''' <summary>
    ''' Follows the same path as the Name cell: DataBase.DataT.Age yields the current record's value
    ''' as text.
    ''' </summary>
    Public Sub DataDataT_Age__GetValue(ByVal sender As System.Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, DataBase.DataT.Age, True)
    End Sub

    Private Sub InitializeComponent()
        Me.DataBase = New DataBaseBusinessObject()
        Me.NeedsCompiling = False
        Me.EngineVersion = Stimulsoft.Report.Engine.StiEngineVersion.EngineV2
        Me.ReferencedAssemblies = New String() {"System.Dll", "System.Drawing.Dll", "System.Windows.Forms.Dll", "System.Data.Dll", "System.Xml.Dll", "Stimulsoft.Controls.Dll", "Stimulsoft.Base.Dll", "Stimulsoft.Report.Dll"}
        Me.ReportAlias = "Report"
        Me.ReportChanged = New System.DateTime(2012, 9, 27, 10, 52, 11, 828)
        Me.ReportCreated = New System.DateTime(2012, 9, 27, 10, 49, 27, 31)
        Me.ReportFile = "C:\Documents and Settings\Administrator\桌面\Report2.mrt"
        Me.ReportGuid = "9592fd3a2ff74bd097b14041fc4650b6"
        Me.ReportName = "Report"
        Me.ReportUnit = Stimulsoft.Report.StiReportUnitType.Centimeters
        Me.ReportVersion = "2012.1.1300"
        Me.ScriptLanguage = Stimulsoft.Report.StiReportLanguageType.VB
        Me.Page1 = New Stimulsoft.Report.Components.StiPage()
        Me.Page1.Guid = "728a7269a01f474cb44fa3a95df52be2"
        Me.Page1.Name = "Page1"
        Me.Page1.PageHeight = 29.7
        Me.Page1.PageWidth = 21
        Me.Page1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 2, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.Page1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.HeaderBand1 = New Stimulsoft.Report.Components.StiHeaderBand()
        Me.HeaderBand1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 0.4, 19, 0.8)
        Me.HeaderBand1.Name = "HeaderBand1"
        Me.HeaderBand1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.HeaderBand1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.Text1 = New Stimulsoft.Report.Components.StiText()
        Me.Text1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 0, 9.6, 0.8)
        Me.Text1.Name = "Text1"
        AddHandler Me.Text1.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.Text1__GetValue)
        Me.Text1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.Text1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.Text1.Font = New System.Drawing.Font("Arial", 8)
        Me.Text1.Guid = Nothing
        Me.Text1.Indicator = Nothing
        Me.Text1.Interaction = Nothing
        Me.Text1.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.Text1.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.Text1.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.Text2 = New Stimulsoft.Report.Components.StiText()
        Me.Text2.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(9.6, 0, 9.4, 0.8)
        Me.Text2.Name = "Text2"
        AddHandler Me.Text2.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.Text2__GetValue)
        Me.Text2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.Text2.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.Text2.Font = New System.Drawing.Font("Arial", 8)
        Me.Text2.Guid = Nothing
        Me.Text2.Indicator = Nothing
        Me.Text2.Interaction = Nothing
        Me.Text2.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.Text2.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.Text2.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.HeaderBand1.Guid = Nothing
        Me.HeaderBand1.Interaction = Nothing
        Me.Data1 = New Stimulsoft.Report.Components.StiDataBand()
        Me.Data1.BusinessObjectGuid = "e61c4ad4dd064bd8be5f4fdcdfd5bde8"
        Me.Data1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 2, 19, 0.8)
        Me.Data1.Name = "Data1"
        Me.Data1.Sort = New String(-1) {}
        Me.Data1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.Data1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.DataDataT_Name = New Stimulsoft.Report.Components.StiText()
        Me.DataDataT_Name.CanGrow = True
        Me.DataDataT_Name.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 0, 9.6, 0.8)
        Me.DataDataT_Name.Name = "DataDataT_Name"
        AddHandler Me.DataDataT_Name.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataDataT_Name__GetValue)
        Me.DataDataT_Name.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataDataT_Name.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.DataDataT_Name.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.DataDataT_Name.Font = New System.Drawing.Font("Arial", 8)
        Me.DataDataT_Name.Guid = Nothing
        Me.DataDataT_Name.Indicator = Nothing
        Me.DataDataT_Name.Interaction = Nothing
        Me.DataDataT_Name.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataDataT_Name.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.DataDataT_Name.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.DataDataT_Age = New Stimulsoft.Report.Components.StiText()
        Me.DataDataT_Age.CanGrow = True
        Me.DataDataT_Age.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(9.6, 0, 9.4, 0.8)
        Me.DataDataT_Age.Name = "DataDataT_Age"
        AddHandler Me.DataDataT_Age.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataDataT_Age__GetValue)
        Me.DataDataT_Age.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataDataT_Age.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte))), False)
        Me.DataDataT_Age.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.DataDataT_Age.Font = New System.Drawing.Font("Arial", 8)
        Me.DataDataT_Age.Guid = Nothing
        Me.DataDataT_Age.Indicator = Nothing
        Me.DataDataT_Age.Interaction = Nothing
        Me.DataDataT_Age.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataDataT_Age.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.DataDataT_Age.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.Data1.DataSourceName = Nothing
        Me.Data1.Guid = Nothing
        Me.Data1.Interaction = Nothing
        Me.Data1.MasterComponent = Nothing
        Me.Page1.ExcelSheetValue = Nothing
        Me.Page1.Interaction = Nothing
        Me.Page1.Margins = New Stimulsoft.Report.Components.StiMargins(1, 1, 1, 1)
        Me.Page1_Watermark = New Stimulsoft.Report.Components.StiWatermark()
        Me.Page1_Watermark.Font = New System.Drawing.Font("Arial", 100)
        Me.Page1_Watermark.Image = Nothing
        Me.Page1_Watermark.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)))
        Me.Report_PrinterSettings = New Stimulsoft.Report.Print.StiPrinterSettings()
        Me.PrinterSettings = Me.Report_PrinterSettings
        Me.Page1.Report = Me
        Me.Page1.Watermark = Me.Page1_Watermark
        Me.HeaderBand1.Page = Me.Page1
        Me.HeaderBand1.Parent = Me.Page1
        Me.Text1.Page = Me.Page1
        Me.Text1.Parent = Me.HeaderBand1
        Me.Text2.Page = Me.Page1
        Me.Text2.Parent = Me.HeaderBand1
        Me.Data1.Page = Me.Page1
        Me.Data1.Parent = Me.Page1
        Me.DataDataT_Name.Page = Me.Page1
        Me.DataDataT_Name.Parent = Me.Data1
        Me.DataDataT_Age.Page = Me.Page1
        Me.DataDataT_Age.Parent = Me.Data1
        Me.HeaderBand1.Components.Clear()
        Me.HeaderBand1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.Text1, Me.Text2})
        Me.Data1.Components.Clear()
        Me.Data1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.DataDataT_Name, Me.DataDataT_Age})
        Me.Page1.Components.Clear()
        Me.Page1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.HeaderBand1, Me.Data1})
        Me.Pages.Clear()
        Me.Pages.AddRange(New Stimulsoft.Report.Components.StiPage() {Me.Page1})
        Me.Dictionary.BusinessObjects.Add(Me.DataBase)
    End Sub

    ''' <summary>
    ''' Its constructor builds the DataBase to DataT tree, with DataT's columns, before the report
    ''' registers it.
    ''' </summary>
    Public Class DataBaseBusinessObject
        Inherits Stimulsoft.Report.Dictionary.StiBusinessObject

        Public DataT As DataTBusinessObject

        Public Sub New()
            MyBase.New("DataBase", "DataBase", "DataBase", "ad7af18890234983b251c95cb2e0cc86")
            Me.DataT = New DataTBusinessObject()
            ' Column names must match the keys read by the Name and Age properties. Age is
            ' declared as String, so it stays text.
            Me.DataT.Columns.AddRange(New Stimulsoft.Report.Dictionary.StiDataColumn() {New StiDataColumn("Name", "Name", "Name", GetType(Global.System.String)), New StiDataColumn("Age", "Age", "Age", GetType(Global.System.String))})
            ' Registering DataT as a child places it under DataBase, so the report reaches it as
            ' DataBase.DataT.
            BusinessObjects.Add(Me.DataT)
        End Sub

        Public Class DataTBusinessObject
            Inherits Stimulsoft.Report.Dictionary.StiBusinessObject

            Public Sub New()
                ' This Guid must equal Data1.BusinessObjectGuid, which is how the data band finds
                ' the object it repeats over.
                MyBase.New("", "DataT", "DataT", "e61c4ad4dd064bd8be5f4fdcdfd5bde8")
            End Sub

            Public Overridable ReadOnly Property Name() As String
                Get
                    ' Me("Name") reads the current record's column value, and ChangeType converts
                    ' it to String before CStr.
                    Return CStr(Stimulsoft.Report.StiReport.ChangeType(Me("Name"), GetType(String), True))
                End Get
            End Property

            Public Overridable ReadOnly Property Age() As String
                Get
                    Return CStr(Stimulsoft.Report.StiReport.ChangeType(Me("Age"), GetType(String), True))
                End Get
            End Property

        End Class

    End Class

End Class
