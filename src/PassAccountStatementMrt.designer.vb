Partial Public Class PassAccountStatementMrt
  Inherits Stimulsoft.Report.StiReport

  Private Sub InitializeComponent()
    Me.Data = New LoginEnter.PassAccountStatementMrt.DataBusinessObject()
    Me.NeedsCompiling = False
    Me.Text5_Sum = New Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService()
    Me.Text4_Sum = New Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService()
    Me.CalculationMode = Stimulsoft.Report.StiCalculationMode.Interpretation
    Me.EngineVersion = Stimulsoft.Report.Engine.StiEngineVersion.EngineV2
    Me.ReferencedAssemblies = New String(7) {"System.Dll", "System.Drawing.Dll", "System.Windows.Forms.Dll", "System.Data.Dll", "System.Xml.Dll", "Stimulsoft.Controls.Dll", "Stimulsoft.Base.Dll", "Stimulsoft.Report.Dll"}
    Me.ReportAlias = "PassAccountStatementMrt"
    Me.ReportChanged = New Date(2012, 2, 8, 12, 48, 2, 640)
    Me.ReportCreated = New Date(2011, 5, 4, 9, 39, 42, 0)
    Me.ReportFile = "D:\NowWork\WELVALIX(i1.1)\WELVALIX(i1.1)\SFxClient\report\PassAccountStatementMrt.mrt"
    Me.ReportGuid = "dbbb372375d5445f8801860f99c33e7b"
    Me.ReportName = "PassAccountStatementMrt"
    Me.ReportUnit = Stimulsoft.Report.StiReportUnitType.Centimeters
    Me.ReportVersion = "2011.2.1100"
    Me.ScriptLanguage = Stimulsoft.Report.StiReportLanguageType.VB
    Me.Page1 = New Stimulsoft.Report.Components.StiPage()
    Me.Page1.Guid = "bc87087b51504ec4a2c993f1ce116455"
    Me.Page1.Name = "Page1"
    Me.Page1.PageHeight = 29.7R
    Me.Page1.PageWidth = 21.0R
    Me.Page1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 2.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.Page1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.PageFooterBand1 = New Stimulsoft.Report.Components.StiPageFooterBand()
    Me.PageFooterBand1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 27.88R, 19.0R, 0.62R)
    Me.PageFooterBand1.Name = "PageFooterBand1"
    Me.PageFooterBand1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.PageFooterBand1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Text3 = New Stimulsoft.Report.Components.StiText()
    Me.Text3.CanGrow = true
    Me.Text3.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(16.0R, 0.0R, 3.0R, 0.51R)
    Me.Text3.Name = "Text3"
    AddHandler CType(Me.Text3,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.Text3__GetValue
    Me.Text3.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.Text3.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Text3.Font = New System.Drawing.Font("Arial Unicode MS", 11.0!)
    Me.Text3.Guid = Nothing
    Me.Text3.Indicator = Nothing
    Me.Text3.Interaction = Nothing
    Me.Text3.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.Text3.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.Text3.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.PageFooterBand1.Guid = Nothing
    Me.PageFooterBand1.Interaction = Nothing
    Me.Text1 = New Stimulsoft.Report.Components.StiText()
    Me.Text1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(24.91R, 27.18R, 2.58R, 0.51R)
    Me.Text1.Name = "Text1"
    AddHandler CType(Me.Text1,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.Text1__GetValue
    Me.Text1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.Text1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Text1.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!, System.Drawing.FontStyle.Bold)
    Me.Text1.Guid = Nothing
    Me.Text1.Indicator = Nothing
    Me.Text1.Interaction = Nothing
    Me.Text1.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.Text1.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.Text1.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.ReportTitleBand1 = New Stimulsoft.Report.Components.StiReportTitleBand()
    Me.ReportTitleBand1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 0.4R, 19.0R, 2.7R)
    Me.ReportTitleBand1.Guid = "fd5c7e4c75614c10b472770f6b4be627"
    Me.ReportTitleBand1.Name = "ReportTitleBand1"
    Me.ReportTitleBand1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.ReportTitleBand1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.ReportTitle = New Stimulsoft.Report.Components.StiText()
    Me.ReportTitle.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 0.0R, 3.85R, 0.64R)
    Me.ReportTitle.Guid = "5e842846cc4b47aa8ba5859f7e92b7c2"
    Me.ReportTitle.Name = "ReportTitle"
    Me.ReportTitle.OnlyText = true
    AddHandler CType(Me.ReportTitle,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.ReportTitle__GetValue
    Me.ReportTitle.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.ReportTitle.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.ReportTitle.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.ReportTitle.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Bold)
    Me.ReportTitle.Indicator = Nothing
    Me.ReportTitle.Interaction = Nothing
    Me.ReportTitle.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.ReportTitle.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.ReportTitle.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.AgentName = New Stimulsoft.Report.Components.StiText()
    Me.AgentName.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(14.92R, 0.74R, 3.93R, 0.53R)
    Me.AgentName.Guid = "b4ab5c24251249dda06c74c5efa77ab9"
    Me.AgentName.Name = "AgentName"
    AddHandler CType(Me.AgentName,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.AgentName__GetValue
    Me.AgentName.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.AgentName.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.AgentName.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.AgentName.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.AgentName.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.AgentName.Indicator = Nothing
    Me.AgentName.Interaction = Nothing
    Me.AgentName.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.AgentName.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.AgentName.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NowTime = New Stimulsoft.Report.Components.StiText()
    Me.NowTime.CanGrow = true
    Me.NowTime.CanShrink = true
    Me.NowTime.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(14.92R, 0.02R, 4.06R, 0.51R)
    Me.NowTime.Name = "NowTime"
    AddHandler CType(Me.NowTime,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NowTime__GetValue
    Me.NowTime.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NowTime.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NowTime.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NowTime.Guid = Nothing
    Me.NowTime.Indicator = Nothing
    Me.NowTime.Interaction = Nothing
    Me.NowTime.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NowTime.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NowTime.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.FromDate = New Stimulsoft.Report.Components.StiText()
    Me.FromDate.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(14.89R, 1.31R, 4.06R, 0.58R)
    Me.FromDate.Guid = "344e12257ef84ecfbe81811c613bf09e"
    Me.FromDate.Name = "FromDate"
    AddHandler CType(Me.FromDate,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.FromDate__GetValue
    Me.FromDate.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.FromDate.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.FromDate.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.FromDate.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
    Me.FromDate.Indicator = Nothing
    Me.FromDate.Interaction = Nothing
    Me.FromDate.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.FromDate.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.FromDate.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.ToDate = New Stimulsoft.Report.Components.StiText()
    Me.ToDate.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(14.92R, 1.92R, 4.06R, 0.52R)
    Me.ToDate.Guid = "cb92b34832eb445ea63dbdb5816cae64"
    Me.ToDate.Name = "ToDate"
    AddHandler CType(Me.ToDate,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.ToDate__GetValue
    Me.ToDate.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.ToDate.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.ToDate.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.ToDate.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
    Me.ToDate.Indicator = Nothing
    Me.ToDate.Interaction = Nothing
    Me.ToDate.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.ToDate.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.ToDate.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.HorizontalLinePrimitive1 = New Stimulsoft.Report.Components.StiHorizontalLinePrimitive()
    Me.HorizontalLinePrimitive1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.05R, 0.66R, 18.93R, 0.0254R)
    Me.HorizontalLinePrimitive1.Color = System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte))
    Me.HorizontalLinePrimitive1.Guid = "0c7f88ed29424040858413988b4716d7"
    Me.HorizontalLinePrimitive1.Name = "HorizontalLinePrimitive1"
    Me.HorizontalLinePrimitive1.EndCap = New Stimulsoft.Base.Drawing.StiCap(10, Stimulsoft.Base.Drawing.StiCapStyle.None, 10, true, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.HorizontalLinePrimitive1.Interaction = Nothing
    Me.HorizontalLinePrimitive1.StartCap = New Stimulsoft.Base.Drawing.StiCap(10, Stimulsoft.Base.Drawing.StiCapStyle.None, 10, true, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.ReportTitleBand1.Interaction = Nothing
    Me.DataBand3 = New Stimulsoft.Report.Components.StiDataBand()
    Me.DataBand3.CanShrink = true
    Me.DataBand3.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 3.9R, 19.0R, 3.02R)
    Me.DataBand3.KeepChildTogether = true
    Me.DataBand3.KeepDetailsTogether = true
    Me.DataBand3.Name = "DataBand3"
    Me.DataBand3.PrintIfDetailEmpty = true
    Me.DataBand3.Sort = New String(-1) {}
    Me.DataBand3.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataBand3.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SubReport1 = New Stimulsoft.Report.Components.StiSubReport()
    Me.SubReport1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.01R, 0.06R, 18.94R, 0.69R)
    Me.SubReport1.Name = "SubReport1"
    Me.SubReport1.SubReportPageGuid = "2197ec8006e94caca8a1753d9beb838a"
    Me.SubReport1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.SubReport1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SubReport1.Guid = Nothing
    Me.SubReport1.Interaction = Nothing
    Me.SubReport2 = New Stimulsoft.Report.Components.StiSubReport()
    Me.SubReport2.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.01R, 2.08R, 18.94R, 0.69R)
    Me.SubReport2.Name = "SubReport2"
    Me.SubReport2.SubReportPageGuid = "748143bf7e244d8fbd81ef1e0bc0a4d7"
    Me.SubReport2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.SubReport2.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SubReport2.Guid = Nothing
    Me.SubReport2.Interaction = Nothing
    Me.DataBand3.DataRelationName = Nothing
    Me.DataBand3.Guid = Nothing
    Me.DataBand3.Interaction = Nothing
    Me.DataBand3.MasterComponent = Nothing
    Me.Page1.ExcelSheetValue = Nothing
    Me.Page1.Interaction = Nothing
    Me.Page1.Margins = New Stimulsoft.Report.Components.StiMargins(1.0R, 1.0R, 1.0R, 0.2R)
    Me.Page1_Watermark = New Stimulsoft.Report.Components.StiWatermark()
    Me.Page1_Watermark.Angle = 30.0!
    Me.Page1_Watermark.ImageMultipleFactor = 2.0R
    Me.Page1_Watermark.ImageStretch = true
    Me.Page1_Watermark.ImageTransparency = 90
    Me.Page1_Watermark.ShowBehind = true
    Me.Page1_Watermark.ShowImageBehind = false
    Me.Page1_Watermark.Font = New System.Drawing.Font("Bookman Old Style", 99.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Page1_Watermark.Image = Nothing
    Me.Page1_Watermark.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(225, Byte), Byte), CType(CType(246, Byte), Byte), CType(CType(244, Byte), Byte)))
    Me.subReport_1 = New Stimulsoft.Report.Components.StiPage()
    Me.subReport_1.Guid = "2197ec8006e94caca8a1753d9beb838a"
    Me.subReport_1.Name = "subReport_1"
    Me.subReport_1.PageHeight = 29.7R
    Me.subReport_1.PageWidth = 20.94R
    Me.subReport_1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 2.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.subReport_1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.ReportTitleBand2 = New Stimulsoft.Report.Components.StiReportTitleBand()
    Me.ReportTitleBand2.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 0.4R, 18.94R, 0.62R)
    Me.ReportTitleBand2.Name = "ReportTitleBand2"
    Me.ReportTitleBand2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.ReportTitleBand2.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SettledTitle = New Stimulsoft.Report.Components.StiText()
    Me.SettledTitle.CanBreak = true
    Me.SettledTitle.CanGrow = true
    Me.SettledTitle.CanShrink = true
    Me.SettledTitle.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.05R, 0.0R, 2.93R, 0.59R)
    Me.SettledTitle.Guid = "6ba8b88546824fcdb46d9e9c183ac96c"
    Me.SettledTitle.Name = "SettledTitle"
    AddHandler CType(Me.SettledTitle,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.SettledTitle__GetValue
    Me.SettledTitle.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.SettledTitle.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.SettledTitle.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.SettledTitle.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SettledTitle.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!)
    Me.SettledTitle.Indicator = Nothing
    Me.SettledTitle.Interaction = Nothing
    Me.SettledTitle.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.SettledTitle.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.SettledTitle.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.ReportTitleBand2.Guid = Nothing
    Me.ReportTitleBand2.Interaction = Nothing
    Me.HeaderBand2 = New Stimulsoft.Report.Components.StiHeaderBand()
    Me.HeaderBand2.CanShrink = true
    Me.HeaderBand2.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 1.82R, 18.94R, 0.71R)
    Me.HeaderBand2.ComponentStyle = "DataSStyle"
    Me.HeaderBand2.Guid = "35dbe7926e2645eeb4b6d306f942d226"
    Me.HeaderBand2.Name = "HeaderBand2"
    Me.HeaderBand2.PrintIfEmpty = true
    Me.HeaderBand2.Border = New Stimulsoft.Base.Drawing.StiBorder(CType((((Stimulsoft.Base.Drawing.StiBorderSides.Left Or Stimulsoft.Base.Drawing.StiBorderSides.Right)  _
                Or Stimulsoft.Base.Drawing.StiBorderSides.Top)  _
                Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom),Stimulsoft.Base.Drawing.StiBorderSides), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.HeaderBand2.Brush = New Stimulsoft.Base.Drawing.StiGradientBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(248, Byte), Byte), CType(CType(249, Byte), Byte), CType(CType(249, Byte), Byte)), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(221, Byte), Byte), CType(CType(225, Byte), Byte), CType(CType(228, Byte), Byte)), 90.0R)
    Me.SSYSDT = New Stimulsoft.Report.Components.StiText()
    Me.SSYSDT.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.08R, 0.0R, 2.4R, 0.7R)
    Me.SSYSDT.Guid = "eea030d0b7af446f8b9ced17d01ed854"
    Me.SSYSDT.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.SSYSDT.Name = "SSYSDT"
    AddHandler CType(Me.SSYSDT,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.SSYSDT__GetValue
    Me.SSYSDT.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.SSYSDT.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.SSYSDT.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte))), false)
    Me.SSYSDT.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SSYSDT.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.SSYSDT.Indicator = Nothing
    Me.SSYSDT.Interaction = Nothing
    Me.SSYSDT.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.SSYSDT.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.SSYSDT.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiDateFormatService("d", " ")
    Me.SSYSDT.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.STN = New Stimulsoft.Report.Components.StiText()
    Me.STN.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(2.53R, 0.0R, 3.42R, 0.7R)
    Me.STN.Guid = "57d1b446267443c4bb64df5f6140ba26"
    Me.STN.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.STN.Name = "STN"
    AddHandler CType(Me.STN,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.STN__GetValue
    Me.STN.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.STN.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.STN.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.STN.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.STN.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.STN.Indicator = Nothing
    Me.STN.Interaction = Nothing
    Me.STN.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.STN.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.STN.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.SP = New Stimulsoft.Report.Components.StiText()
    Me.SP.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.95R, 0.0R, 2.7R, 0.7R)
    Me.SP.Guid = "992cef3f738b44efb5d1b8cd10663bc1"
    Me.SP.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.SP.Name = "SP"
    AddHandler CType(Me.SP,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.SP__GetValue
    Me.SP.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.SP.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.SP.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.SP.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SP.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.SP.Indicator = Nothing
    Me.SP.Interaction = Nothing
    Me.SP.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.SP.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.SP.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.SBuy = New Stimulsoft.Report.Components.StiText()
    Me.SBuy.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(8.65R, 0.0R, 1.97R, 0.7R)
    Me.SBuy.Guid = "cae85ac0039d4acf8d0ac8dc03d64da8"
    Me.SBuy.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.SBuy.Name = "SBuy"
    AddHandler CType(Me.SBuy,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.SBuy__GetValue
    Me.SBuy.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.SBuy.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.SBuy.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.SBuy.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SBuy.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.SBuy.Indicator = Nothing
    Me.SBuy.Interaction = Nothing
    Me.SBuy.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.SBuy.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.SBuy.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.SSell = New Stimulsoft.Report.Components.StiText()
    Me.SSell.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(10.62R, 0.0R, 2.29R, 0.7R)
    Me.SSell.Guid = "e2bed44bcff44542b416f6eb313ebc19"
    Me.SSell.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.SSell.Name = "SSell"
    AddHandler CType(Me.SSell,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.SSell__GetValue
    Me.SSell.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.SSell.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.SSell.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.SSell.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.SSell.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.SSell.Indicator = Nothing
    Me.SSell.Interaction = Nothing
    Me.SSell.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.SSell.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.SSell.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.PandL = New Stimulsoft.Report.Components.StiText()
    Me.PandL.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(17.11R, 0.0R, 1.81R, 0.7R)
    Me.PandL.Guid = "4a95ca73e14942de8616c1e673f72c1c"
    Me.PandL.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.PandL.Name = "PandL"
    AddHandler CType(Me.PandL,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.PandL__GetValue
    Me.PandL.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.PandL.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.PandL.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.PandL.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.PandL.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.PandL.Indicator = Nothing
    Me.PandL.Interaction = Nothing
    Me.PandL.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.PandL.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.PandL.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.Sprice = New Stimulsoft.Report.Components.StiText()
    Me.Sprice.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(12.91R, 0.0R, 2.07R, 0.7R)
    Me.Sprice.Guid = "096bdc2d1866490cb7264b6b9ebe871d"
    Me.Sprice.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.Sprice.Name = "Sprice"
    AddHandler CType(Me.Sprice,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.Sprice__GetValue
    Me.Sprice.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.Sprice.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.Sprice.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.Sprice.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Sprice.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.Sprice.Indicator = Nothing
    Me.Sprice.Interaction = Nothing
    Me.Sprice.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.Sprice.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.Sprice.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.Commission = New Stimulsoft.Report.Components.StiText()
    Me.Commission.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.02R, 0.0R, 2.08R, 0.7R)
    Me.Commission.Guid = "064831994849487ebc5bbe44d82ac11b"
    Me.Commission.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.Commission.Name = "Commission"
    AddHandler CType(Me.Commission,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.Commission__GetValue
    Me.Commission.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.Commission.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.Commission.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.Commission.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Commission.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.Commission.Indicator = Nothing
    Me.Commission.Interaction = Nothing
    Me.Commission.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.Commission.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.Commission.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.HeaderBand2.Interaction = Nothing
    Me.DataS = New Stimulsoft.Report.Components.StiDataBand()
    Me.DataS.BusinessObjectGuid = "8e351451a2ce446e9cf66d2da24bd07a"
    Me.DataS.CanGrow = false
    Me.DataS.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 3.33R, 18.94R, 0.76R)
    Me.DataS.EvenStyle = "DataSStyle"
    Me.DataS.KeepChildTogether = true
    Me.DataS.KeepDetailsTogether = true
    Me.DataS.Name = "DataS"
    Me.DataS.PrintIfDetailEmpty = true
    Me.DataS.PrintOnAllPages = true
    Me.DataS.Sort = New String(-1) {}
    Me.DataS.Border = New Stimulsoft.Base.Drawing.StiBorder(CType((Stimulsoft.Base.Drawing.StiBorderSides.Left Or Stimulsoft.Base.Drawing.StiBorderSides.Right),Stimulsoft.Base.Drawing.StiBorderSides), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataS.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_SystemDate = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_SystemDate.CanGrow = true
    Me.DataPassAccountStatementSettled_SystemDate.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.08R, 0.0R, 2.4R, 0.76R)
    Me.DataPassAccountStatementSettled_SystemDate.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_SystemDate.Name = "DataPassAccountStatementSettled_SystemDate"
    AddHandler CType(Me.DataPassAccountStatementSettled_SystemDate,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_SystemDate__GetValue
    Me.DataPassAccountStatementSettled_SystemDate.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_SystemDate.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_SystemDate.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_SystemDate.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_SystemDate.Guid = Nothing
    Me.DataPassAccountStatementSettled_SystemDate.Indicator = Nothing
    Me.DataPassAccountStatementSettled_SystemDate.Interaction = Nothing
    Me.DataPassAccountStatementSettled_SystemDate.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_SystemDate.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_SystemDate.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiDateFormatService("d", " ")
    Me.DataPassAccountStatementSettled_SystemDate.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_TransactionNumber = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_TransactionNumber.CanGrow = true
    Me.DataPassAccountStatementSettled_TransactionNumber.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(2.53R, 0.0R, 3.42R, 0.76R)
    Me.DataPassAccountStatementSettled_TransactionNumber.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_TransactionNumber.Name = "DataPassAccountStatementSettled_TransactionNumber"
    AddHandler CType(Me.DataPassAccountStatementSettled_TransactionNumber,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_TransactionNumber__GetValue
    Me.DataPassAccountStatementSettled_TransactionNumber.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_TransactionNumber.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_TransactionNumber.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_TransactionNumber.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_TransactionNumber.Guid = Nothing
    Me.DataPassAccountStatementSettled_TransactionNumber.Indicator = Nothing
    Me.DataPassAccountStatementSettled_TransactionNumber.Interaction = Nothing
    Me.DataPassAccountStatementSettled_TransactionNumber.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_TransactionNumber.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_TransactionNumber.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_Transaction_Product = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_Transaction_Product.CanGrow = true
    Me.DataPassAccountStatementSettled_Transaction_Product.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.95R, 0.0R, 2.7R, 0.76R)
    Me.DataPassAccountStatementSettled_Transaction_Product.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_Transaction_Product.Name = "DataPassAccountStatementSettled_Transaction_Product"
    AddHandler CType(Me.DataPassAccountStatementSettled_Transaction_Product,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_Transaction_Product__GetValue
    Me.DataPassAccountStatementSettled_Transaction_Product.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_Transaction_Product.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_Transaction_Product.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Transaction_Product.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_Transaction_Product.Guid = Nothing
    Me.DataPassAccountStatementSettled_Transaction_Product.Indicator = Nothing
    Me.DataPassAccountStatementSettled_Transaction_Product.Interaction = Nothing
    Me.DataPassAccountStatementSettled_Transaction_Product.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_Transaction_Product.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Transaction_Product.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_Buy = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_Buy.CanGrow = true
    Me.DataPassAccountStatementSettled_Buy.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(8.65R, 0.0R, 1.97R, 0.76R)
    Me.DataPassAccountStatementSettled_Buy.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_Buy.Name = "DataPassAccountStatementSettled_Buy"
    AddHandler CType(Me.DataPassAccountStatementSettled_Buy,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_Buy__GetValue
    Me.DataPassAccountStatementSettled_Buy.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_Buy.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_Buy.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Buy.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_Buy.Guid = Nothing
    Me.DataPassAccountStatementSettled_Buy.Indicator = Nothing
    Me.DataPassAccountStatementSettled_Buy.Interaction = Nothing
    Me.DataPassAccountStatementSettled_Buy.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_Buy.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Buy.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.0")
    Me.DataPassAccountStatementSettled_Buy.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_Sell = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_Sell.CanGrow = true
    Me.DataPassAccountStatementSettled_Sell.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(10.62R, 0.0R, 2.29R, 0.76R)
    Me.DataPassAccountStatementSettled_Sell.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_Sell.Name = "DataPassAccountStatementSettled_Sell"
    AddHandler CType(Me.DataPassAccountStatementSettled_Sell,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_Sell__GetValue
    Me.DataPassAccountStatementSettled_Sell.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_Sell.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_Sell.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Sell.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_Sell.Guid = Nothing
    Me.DataPassAccountStatementSettled_Sell.Indicator = Nothing
    Me.DataPassAccountStatementSettled_Sell.Interaction = Nothing
    Me.DataPassAccountStatementSettled_Sell.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_Sell.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Sell.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.0")
    Me.DataPassAccountStatementSettled_Sell.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_Price = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_Price.CanGrow = true
    Me.DataPassAccountStatementSettled_Price.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(12.91R, 0.0R, 2.1R, 0.76R)
    Me.DataPassAccountStatementSettled_Price.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_Price.Name = "DataPassAccountStatementSettled_Price"
    AddHandler CType(Me.DataPassAccountStatementSettled_Price,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_Price__GetValue
    Me.DataPassAccountStatementSettled_Price.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_Price.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_Price.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Price.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_Price.Guid = Nothing
    Me.DataPassAccountStatementSettled_Price.Indicator = Nothing
    Me.DataPassAccountStatementSettled_Price.Interaction = Nothing
    Me.DataPassAccountStatementSettled_Price.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_Price.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Price.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_SettledPositionPandL = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_SettledPositionPandL.CanGrow = true
    Me.DataPassAccountStatementSettled_SettledPositionPandL.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(17.11R, 0.0R, 1.81R, 0.76R)
    Me.DataPassAccountStatementSettled_SettledPositionPandL.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Name = "DataPassAccountStatementSettled_SettledPositionPandL"
    AddHandler CType(Me.DataPassAccountStatementSettled_SettledPositionPandL,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_SettledPositionPandL__GetValue
    Me.DataPassAccountStatementSettled_SettledPositionPandL.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Guid = Nothing
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Indicator = Nothing
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Interaction = Nothing
    Me.DataPassAccountStatementSettled_SettledPositionPandL.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_SettledPositionPandL.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_SettledPositionPandL.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.00")
    Me.DataPassAccountStatementSettled_SettledPositionPandL.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementSettled_Commission = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementSettled_Commission.CanGrow = true
    Me.DataPassAccountStatementSettled_Commission.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.02R, 0.0R, 2.03R, 0.76R)
    Me.DataPassAccountStatementSettled_Commission.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementSettled_Commission.Name = "DataPassAccountStatementSettled_Commission"
    AddHandler CType(Me.DataPassAccountStatementSettled_Commission,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementSettled_Commission__GetValue
    Me.DataPassAccountStatementSettled_Commission.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementSettled_Commission.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementSettled_Commission.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Commission.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementSettled_Commission.Guid = Nothing
    Me.DataPassAccountStatementSettled_Commission.Indicator = Nothing
    Me.DataPassAccountStatementSettled_Commission.Interaction = Nothing
    Me.DataPassAccountStatementSettled_Commission.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementSettled_Commission.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementSettled_Commission.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.00")
    Me.DataPassAccountStatementSettled_Commission.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataS.DataSourceName = Nothing
    Me.DataS.Guid = Nothing
    Me.DataS.Interaction = Nothing
    Me.DataS.MasterComponent = Nothing
    Me.FooterBand4 = New Stimulsoft.Report.Components.StiFooterBand()
    Me.FooterBand4.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 4.89R, 18.94R, 0.91R)
    Me.FooterBand4.Guid = "a3ce2765dfa24e67beae2192ae7cf79c"
    Me.FooterBand4.Name = "FooterBand4"
    Me.FooterBand4.Border = New Stimulsoft.Base.Drawing.StiBorder(CType((Stimulsoft.Base.Drawing.StiBorderSides.Top Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom),Stimulsoft.Base.Drawing.StiBorderSides), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 2, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte))), false)
    Me.FooterBand4.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.tx_sum1 = New Stimulsoft.Report.Components.StiText()
    Me.tx_sum1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(13.15R, 0.32R, 1.52R, 0.51R)
    Me.tx_sum1.Guid = "4f4674787cf84c5384c650c66de8456e"
    Me.tx_sum1.Name = "tx_sum1"
    AddHandler CType(Me.tx_sum1,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.tx_sum1__GetValue
    Me.tx_sum1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.tx_sum1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.tx_sum1.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!)
    Me.tx_sum1.Indicator = Nothing
    Me.tx_sum1.Interaction = Nothing
    Me.tx_sum1.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.tx_sum1.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.tx_sum1.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.Text4 = New Stimulsoft.Report.Components.StiText()
    Me.Text4.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(14.75R, 0.32R, 3.76R, 0.51R)
    Me.Text4.Guid = "0d500da03955492c8d72d9239ec4e467"
    Me.Text4.Name = "Text4"
    AddHandler CType(Me.Text4,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.Text4__GetValue
    Me.Text4.Type = Stimulsoft.Report.Components.StiSystemTextType.Totals
    Me.Text4.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.Text4.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Text4.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!, System.Drawing.FontStyle.Bold)
    Me.Text4.Indicator = Nothing
    Me.Text4.Interaction = Nothing
    Me.Text4.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.Text4.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.Text4.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.00")
    Me.Text4.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.FooterBand4.Interaction = Nothing
    Me.subReport_1.ExcelSheetValue = Nothing
    Me.subReport_1.Interaction = Nothing
    Me.subReport_1.Margins = New Stimulsoft.Report.Components.StiMargins(1.0R, 1.0R, 1.0R, 1.0R)
    Me.subReport_1_Watermark = New Stimulsoft.Report.Components.StiWatermark()
    Me.subReport_1_Watermark.Font = New System.Drawing.Font("Arial", 100.0!)
    Me.subReport_1_Watermark.Image = Nothing
    Me.subReport_1_Watermark.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(50, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.subReport_2 = New Stimulsoft.Report.Components.StiPage()
    Me.subReport_2.Guid = "748143bf7e244d8fbd81ef1e0bc0a4d7"
    Me.subReport_2.Name = "subReport_2"
    Me.subReport_2.PageHeight = 29.7R
    Me.subReport_2.PageWidth = 20.94R
    Me.subReport_2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 2.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.subReport_2.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.ReportTitleBand3 = New Stimulsoft.Report.Components.StiReportTitleBand()
    Me.ReportTitleBand3.CanGrow = false
    Me.ReportTitleBand3.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 0.4R, 18.94R, 0.63R)
    Me.ReportTitleBand3.Name = "ReportTitleBand3"
    Me.ReportTitleBand3.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.ReportTitleBand3.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NonSettledTitle = New Stimulsoft.Report.Components.StiText()
    Me.NonSettledTitle.CanBreak = true
    Me.NonSettledTitle.CanGrow = true
    Me.NonSettledTitle.CanShrink = true
    Me.NonSettledTitle.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.06R, 0.03R, 2.93R, 0.56R)
    Me.NonSettledTitle.Editable = true
    Me.NonSettledTitle.Guid = "392398c41f644e90a8cb5147f796fdd2"
    Me.NonSettledTitle.Name = "NonSettledTitle"
    Me.NonSettledTitle.OnlyText = true
    AddHandler CType(Me.NonSettledTitle,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NonSettledTitle__GetValue
    Me.NonSettledTitle.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NonSettledTitle.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NonSettledTitle.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(75, Byte), Byte), CType(CType(172, Byte), Byte), CType(CType(198, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NonSettledTitle.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NonSettledTitle.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!)
    Me.NonSettledTitle.Indicator = Nothing
    Me.NonSettledTitle.Interaction = Nothing
    Me.NonSettledTitle.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NonSettledTitle.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NonSettledTitle.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.ReportTitleBand3.Guid = Nothing
    Me.ReportTitleBand3.Interaction = Nothing
    Me.HeaderBand8 = New Stimulsoft.Report.Components.StiHeaderBand()
    Me.HeaderBand8.CanBreak = true
    Me.HeaderBand8.CanShrink = true
    Me.HeaderBand8.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 1.83R, 18.94R, 0.73R)
    Me.HeaderBand8.Guid = "d252b5cf163445528b3551201835b91d"
    Me.HeaderBand8.Name = "HeaderBand8"
    Me.HeaderBand8.PrintIfEmpty = true
    Me.HeaderBand8.Border = New Stimulsoft.Base.Drawing.StiBorder(CType((((Stimulsoft.Base.Drawing.StiBorderSides.Left Or Stimulsoft.Base.Drawing.StiBorderSides.Right)  _
                Or Stimulsoft.Base.Drawing.StiBorderSides.Top)  _
                Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom),Stimulsoft.Base.Drawing.StiBorderSides), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiEmptyBrush(), false)
    Me.HeaderBand8.Brush = New Stimulsoft.Base.Drawing.StiGradientBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(248, Byte), Byte), CType(CType(249, Byte), Byte), CType(CType(249, Byte), Byte)), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(221, Byte), Byte), CType(CType(225, Byte), Byte), CType(CType(228, Byte), Byte)), 90.0R)
    Me.NSYS = New Stimulsoft.Report.Components.StiText()
    Me.NSYS.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 0.0R, 2.11R, 0.7R)
    Me.NSYS.Guid = "bcec4c60f9014dac9063dd1f5a1dc716"
    Me.NSYS.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NSYS.Name = "NSYS"
    AddHandler CType(Me.NSYS,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NSYS__GetValue
    Me.NSYS.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NSYS.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NSYS.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NSYS.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NSYS.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NSYS.Indicator = Nothing
    Me.NSYS.Interaction = Nothing
    Me.NSYS.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NSYS.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NSYS.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NTN = New Stimulsoft.Report.Components.StiText()
    Me.NTN.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(2.19R, 0.0R, 3.32R, 0.7R)
    Me.NTN.Guid = "7acc1f39dbba4abdabea2ad30f6de534"
    Me.NTN.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NTN.Name = "NTN"
    AddHandler CType(Me.NTN,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NTN__GetValue
    Me.NTN.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NTN.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NTN.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NTN.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NTN.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NTN.Indicator = Nothing
    Me.NTN.Interaction = Nothing
    Me.NTN.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NTN.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NTN.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NP = New Stimulsoft.Report.Components.StiText()
    Me.NP.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.51R, 0.0R, 2.38R, 0.7R)
    Me.NP.Guid = "709803fd0ac64ce994e24ccac90875eb"
    Me.NP.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NP.Name = "NP"
    AddHandler CType(Me.NP,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NP__GetValue
    Me.NP.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NP.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NP.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NP.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NP.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NP.Indicator = Nothing
    Me.NP.Interaction = Nothing
    Me.NP.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NP.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NP.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NBuy = New Stimulsoft.Report.Components.StiText()
    Me.NBuy.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(7.89R, 0.0R, 1.65R, 0.7R)
    Me.NBuy.Guid = "7dd864129c3b4e75af3070a65c27d912"
    Me.NBuy.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NBuy.Name = "NBuy"
    AddHandler CType(Me.NBuy,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NBuy__GetValue
    Me.NBuy.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NBuy.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NBuy.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NBuy.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NBuy.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NBuy.Indicator = Nothing
    Me.NBuy.Interaction = Nothing
    Me.NBuy.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NBuy.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NBuy.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NSell = New Stimulsoft.Report.Components.StiText()
    Me.NSell.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(9.54R, 0.0R, 1.81R, 0.7R)
    Me.NSell.Guid = "6005415229b4415195d0e280484433ab"
    Me.NSell.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NSell.Name = "NSell"
    AddHandler CType(Me.NSell,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NSell__GetValue
    Me.NSell.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NSell.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NSell.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NSell.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NSell.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NSell.Indicator = Nothing
    Me.NSell.Interaction = Nothing
    Me.NSell.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NSell.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NSell.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NINT = New Stimulsoft.Report.Components.StiText()
    Me.NINT.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.27R, 0.0R, 1.66R, 0.7R)
    Me.NINT.Guid = "557e98c24157482f80498994bcf5d206"
    Me.NINT.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NINT.Name = "NINT"
    AddHandler CType(Me.NINT,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NINT__GetValue
    Me.NINT.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NINT.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NINT.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NINT.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NINT.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NINT.Indicator = Nothing
    Me.NINT.Interaction = Nothing
    Me.NINT.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NINT.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NINT.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.Npandl = New Stimulsoft.Report.Components.StiText()
    Me.Npandl.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(16.93R, 0.0R, 2.0R, 0.7R)
    Me.Npandl.Guid = "9df2a087bbe7492f9d3607f72b76ca67"
    Me.Npandl.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.Npandl.Name = "Npandl"
    AddHandler CType(Me.Npandl,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.Npandl__GetValue
    Me.Npandl.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.Npandl.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.Npandl.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.Npandl.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.Npandl.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.Npandl.Indicator = Nothing
    Me.Npandl.Interaction = Nothing
    Me.Npandl.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.Npandl.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.Npandl.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NPrice = New Stimulsoft.Report.Components.StiText()
    Me.NPrice.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.35R, 0.0R, 1.87R, 0.7R)
    Me.NPrice.Guid = "18dafb89dc2641b1820dfad354622da9"
    Me.NPrice.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NPrice.Name = "NPrice"
    AddHandler CType(Me.NPrice,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NPrice__GetValue
    Me.NPrice.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NPrice.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NPrice.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NPrice.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NPrice.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NPrice.Indicator = Nothing
    Me.NPrice.Interaction = Nothing
    Me.NPrice.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NPrice.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NPrice.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.NNPrice = New Stimulsoft.Report.Components.StiText()
    Me.NNPrice.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(13.22R, 0.0R, 2.05R, 0.7R)
    Me.NNPrice.Guid = "aa28cc310f8e43c8947dea5916e1a821"
    Me.NNPrice.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.NNPrice.Name = "NNPrice"
    AddHandler CType(Me.NNPrice,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.NNPrice__GetValue
    Me.NNPrice.Type = Stimulsoft.Report.Components.StiSystemTextType.Expression
    Me.NNPrice.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.NNPrice.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.NNPrice.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.NNPrice.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.NNPrice.Indicator = Nothing
    Me.NNPrice.Interaction = Nothing
    Me.NNPrice.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.NNPrice.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte), CType(CType(38, Byte), Byte)))
    Me.NNPrice.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, false, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.HeaderBand8.Interaction = Nothing
    Me.DataN = New Stimulsoft.Report.Components.StiDataBand()
    Me.DataN.BusinessObjectGuid = "8e351451a2ce44008cf66d2da24bd07a"
    Me.DataN.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 3.36R, 18.94R, 0.76R)
    Me.DataN.EvenStyle = "DataSStyle"
    Me.DataN.KeepChildTogether = true
    Me.DataN.KeepDetailsTogether = true
    Me.DataN.Name = "DataN"
    Me.DataN.PrintIfDetailEmpty = true
    Me.DataN.Sort = New String(-1) {}
    Me.DataN.Border = New Stimulsoft.Base.Drawing.StiBorder(CType((Stimulsoft.Base.Drawing.StiBorderSides.Left Or Stimulsoft.Base.Drawing.StiBorderSides.Right),Stimulsoft.Base.Drawing.StiBorderSides), System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataN.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_SystemDate = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementNonSettled_SystemDate.CanGrow = true
    Me.DataPassAccountStatementNonSettled_SystemDate.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.0R, 0.0R, 2.11R, 0.76R)
    Me.DataPassAccountStatementNonSettled_SystemDate.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementNonSettled_SystemDate.Name = "DataPassAccountStatementNonSettled_SystemDate"
    AddHandler CType(Me.DataPassAccountStatementNonSettled_SystemDate,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementNonSettled_SystemDate__GetValue
    Me.DataPassAccountStatementNonSettled_SystemDate.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementNonSettled_SystemDate.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)), 1.0R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementNonSettled_SystemDate.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_SystemDate.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementNonSettled_SystemDate.Guid = Nothing
    Me.DataPassAccountStatementNonSettled_SystemDate.Indicator = Nothing
    Me.DataPassAccountStatementNonSettled_SystemDate.Interaction = Nothing
    Me.DataPassAccountStatementNonSettled_SystemDate.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementNonSettled_SystemDate.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_SystemDate.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiDateFormatService("d", " ")
    Me.DataPassAccountStatementNonSettled_SystemDate.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementNonSettled_TransactionNumber = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementNonSettled_TransactionNumber.CanGrow = true
    Me.DataPassAccountStatementNonSettled_TransactionNumber.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(2.19R, 0.0R, 3.32R, 0.76R)
    Me.DataPassAccountStatementNonSettled_TransactionNumber.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Name = "DataPassAccountStatementNonSettled_TransactionNumber"
    AddHandler CType(Me.DataPassAccountStatementNonSettled_TransactionNumber,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementNonSettled_TransactionNumber__GetValue
    Me.DataPassAccountStatementNonSettled_TransactionNumber.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Guid = Nothing
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Indicator = Nothing
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Interaction = Nothing
    Me.DataPassAccountStatementNonSettled_TransactionNumber.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementNonSettled_TransactionNumber.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_TransactionNumber.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementNonSettled_Transaction_Product = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementNonSettled_Transaction_Product.CanGrow = true
    Me.DataPassAccountStatementNonSettled_Transaction_Product.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.51R, 0.0R, 2.38R, 0.76R)
    Me.DataPassAccountStatementNonSettled_Transaction_Product.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Name = "DataPassAccountStatementNonSettled_Transaction_Product"
    AddHandler CType(Me.DataPassAccountStatementNonSettled_Transaction_Product,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementNonSettled_Transaction_Product__GetValue
    Me.DataPassAccountStatementNonSettled_Transaction_Product.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Guid = Nothing
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Indicator = Nothing
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Interaction = Nothing
    Me.DataPassAccountStatementNonSettled_Transaction_Product.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementNonSettled_Transaction_Product.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_Transaction_Product.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementNonSettled_Buy = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementNonSettled_Buy.CanGrow = true
    Me.DataPassAccountStatementNonSettled_Buy.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(7.89R, 0.0R, 1.65R, 0.76R)
    Me.DataPassAccountStatementNonSettled_Buy.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
    Me.DataPassAccountStatementNonSettled_Buy.Name = "DataPassAccountStatementNonSettled_Buy"
    AddHandler CType(Me.DataPassAccountStatementNonSettled_Buy,Stimulsoft.Report.Components.StiSimpleText).GetValue, AddressOf Me.DataPassAccountStatementNonSettled_Buy__GetValue
    Me.DataPassAccountStatementNonSettled_Buy.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
    Me.DataPassAccountStatementNonSettled_Buy.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(198, Byte), Byte), CType(CType(189, Byte), Byte), CType(CType(189, Byte), Byte)), 0.5R, Stimulsoft.Base.Drawing.StiPenStyle.Solid, false, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte))), false)
    Me.DataPassAccountStatementNonSettled_Buy.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(0, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte), CType(CType(255, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_Buy.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
    Me.DataPassAccountStatementNonSettled_Buy.Guid = Nothing
    Me.DataPassAccountStatementNonSettled_Buy.Indicator = Nothing
    Me.DataPassAccountStatementNonSettled_Buy.Interaction = Nothing
    Me.DataPassAccountStatementNonSettled_Buy.Margins = New Stimulsoft.Report.Components.StiMargins(0.0R, 0.0R, 0.0R, 0.0R)
    Me.DataPassAccountStatementNonSettled_Buy.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(CType(255, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte), CType(CType(0, Byte), Byte)))
    Me.DataPassAccountStatementNonSettled_Buy.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.0")
    Me.DataPassAccountStatementNonSettled_Buy.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(false, false, true, 0.0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
    Me.DataPassAccountStatementNonSettled_Sell = New Stimulsoft.Report.Components.StiText()
    Me.DataPassAccountStatementNonSettled_Sell.CanGrow = true
    Me.DataPassAccountStatementNonSettled_Sell.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(9.54R, 0.0R, 1.81R, 0.76R)
    InitializeComponent2()
End Sub
    Friend WithEvents Data As DataBusinessObject
    Friend WithEvents Text5_Sum As Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService
    Friend WithEvents Text4_Sum As Stimulsoft.Report.Dictionary.StiSumDecimalFunctionService
    Friend WithEvents Page1 As Stimulsoft.Report.Components.StiPage
    Friend WithEvents PageFooterBand1 As Stimulsoft.Report.Components.StiPageFooterBand
    Friend WithEvents Text3 As Stimulsoft.Report.Components.StiText
    Friend WithEvents Text1 As Stimulsoft.Report.Components.StiText
    Friend WithEvents ReportTitleBand1 As Stimulsoft.Report.Components.StiReportTitleBand
    Friend WithEvents ReportTitle As Stimulsoft.Report.Components.StiText
    Friend WithEvents AgentName As Stimulsoft.Report.Components.StiText
    Friend WithEvents NowTime As Stimulsoft.Report.Components.StiText
    Friend WithEvents FromDate As Stimulsoft.Report.Components.StiText
    Friend WithEvents ToDate As Stimulsoft.Report.Components.StiText
    Friend WithEvents HorizontalLinePrimitive1 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive
    Friend WithEvents DataBand3 As Stimulsoft.Report.Components.StiDataBand
    Friend WithEvents SubReport1 As Stimulsoft.Report.Components.StiSubReport
    Friend WithEvents SubReport2 As Stimulsoft.Report.Components.StiSubReport
    Friend WithEvents Page1_Watermark As Stimulsoft.Report.Components.StiWatermark
    Friend WithEvents subReport_1 As Stimulsoft.Report.Components.StiPage
    Friend WithEvents ReportTitleBand2 As Stimulsoft.Report.Components.StiReportTitleBand
    Friend WithEvents SettledTitle As Stimulsoft.Report.Components.StiText
    Friend WithEvents HeaderBand2 As Stimulsoft.Report.Components.StiHeaderBand
    Friend WithEvents SSYSDT As Stimulsoft.Report.Components.StiText
    Friend WithEvents STN As Stimulsoft.Report.Components.StiText
    Friend WithEvents SP As Stimulsoft.Report.Components.StiText
    Friend WithEvents SBuy As Stimulsoft.Report.Components.StiText
    Friend WithEvents SSell As Stimulsoft.Report.Components.StiText
    Friend WithEvents PandL As Stimulsoft.Report.Components.StiText
    Friend WithEvents Sprice As Stimulsoft.Report.Components.StiText
    Friend WithEvents Commission As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataS As Stimulsoft.Report.Components.StiDataBand
    Friend WithEvents DataPassAccountStatementSettled_SystemDate As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_TransactionNumber As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_Transaction_Product As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_Buy As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_Sell As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_Price As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_SettledPositionPandL As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementSettled_Commission As Stimulsoft.Report.Components.StiText
    Friend WithEvents FooterBand4 As Stimulsoft.Report.Components.StiFooterBand
    Friend WithEvents tx_sum1 As Stimulsoft.Report.Components.StiText
    Friend WithEvents Text4 As Stimulsoft.Report.Components.StiText
    Friend WithEvents subReport_1_Watermark As Stimulsoft.Report.Components.StiWatermark
    Friend WithEvents subReport_2 As Stimulsoft.Report.Components.StiPage
    Friend WithEvents ReportTitleBand3 As Stimulsoft.Report.Components.StiReportTitleBand
    Friend WithEvents NonSettledTitle As Stimulsoft.Report.Components.StiText
    Friend WithEvents HeaderBand8 As Stimulsoft.Report.Components.StiHeaderBand
    Friend WithEvents NSYS As Stimulsoft.Report.Components.StiText
    Friend WithEvents NTN As Stimulsoft.Report.Components.StiText
    Friend WithEvents NP As Stimulsoft.Report.Components.StiText
    Friend WithEvents NBuy As Stimulsoft.Report.Components.StiText
    Friend WithEvents NSell As Stimulsoft.Report.Components.StiText
    Friend WithEvents NINT As Stimulsoft.Report.Components.StiText
    Friend WithEvents Npandl As Stimulsoft.Report.Components.StiText
    Friend WithEvents NPrice As Stimulsoft.Report.Components.StiText
    Friend WithEvents NNPrice As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataN As Stimulsoft.Report.Components.StiDataBand
    Friend WithEvents DataPassAccountStatementNonSettled_SystemDate As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementNonSettled_TransactionNumber As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementNonSettled_Transaction_Product As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementNonSettled_Buy As Stimulsoft.Report.Components.StiText
    Friend WithEvents DataPassAccountStatementNonSettled_Sell As Stimulsoft.Report.Components.StiText
End Class
