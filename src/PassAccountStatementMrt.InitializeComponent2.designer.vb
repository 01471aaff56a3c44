#Region "Imports"
Imports System.ComponentModel
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Base.Serializing
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Components.TextFormats
Imports System.Windows.Media
Imports Stimulsoft.Base.Drawing
#End Region

Partial Public Class PassAccountStatementMrt
    Inherits Stimulsoft.Report.StiReport

    Public Sub InitializeComponent2()

#Region "Create Components"

        '
        'DataPassAccountStatementNonSettled_Sell
        '
        Me.DataPassAccountStatementNonSettled_Sell.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.DataPassAccountStatementNonSettled_Sell.Name = "DataPassAccountStatementNonSettled_Sell"
        AddHandler Me.DataPassAccountStatementNonSettled_Sell.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataPassAccountStatementNonSettled_Sell__GetValue)
        Me.DataPassAccountStatementNonSettled_Sell.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataPassAccountStatementNonSettled_Sell.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.DataPassAccountStatementNonSettled_Sell.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.DataPassAccountStatementNonSettled_Sell.Font = New System.Drawing.Font("Arial Unicode MS", 9!)
        Me.DataPassAccountStatementNonSettled_Sell.Guid = Nothing
        Me.DataPassAccountStatementNonSettled_Sell.Indicator = Nothing
        Me.DataPassAccountStatementNonSettled_Sell.Interaction = Nothing
        Me.DataPassAccountStatementNonSettled_Sell.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataPassAccountStatementNonSettled_Sell.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)))
        Me.DataPassAccountStatementNonSettled_Sell.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.0")
        Me.DataPassAccountStatementNonSettled_Sell.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'DataPassAccountStatementNonSettled_Price
        '
        Me.DataPassAccountStatementNonSettled_Price = New Stimulsoft.Report.Components.StiText()
        Me.DataPassAccountStatementNonSettled_Price.CanGrow = True
        Me.DataPassAccountStatementNonSettled_Price.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.35, 0, 1.87, 0.76)
        Me.DataPassAccountStatementNonSettled_Price.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.DataPassAccountStatementNonSettled_Price.Name = "DataPassAccountStatementNonSettled_Price"
        AddHandler Me.DataPassAccountStatementNonSettled_Price.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataPassAccountStatementNonSettled_Price__GetValue)
        Me.DataPassAccountStatementNonSettled_Price.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataPassAccountStatementNonSettled_Price.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.DataPassAccountStatementNonSettled_Price.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.DataPassAccountStatementNonSettled_Price.Font = New System.Drawing.Font("Arial Unicode MS", 9!)
        Me.DataPassAccountStatementNonSettled_Price.Guid = Nothing
        Me.DataPassAccountStatementNonSettled_Price.Indicator = Nothing
        Me.DataPassAccountStatementNonSettled_Price.Interaction = Nothing
        Me.DataPassAccountStatementNonSettled_Price.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataPassAccountStatementNonSettled_Price.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)))
        Me.DataPassAccountStatementNonSettled_Price.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'DataPassAccountStatementNonSettled_NowPrice
        '
        Me.DataPassAccountStatementNonSettled_NowPrice = New Stimulsoft.Report.Components.StiText()
        Me.DataPassAccountStatementNonSettled_NowPrice.CanGrow = True
        Me.DataPassAccountStatementNonSettled_NowPrice.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(13.22, 0, 2.06, 0.76)
        Me.DataPassAccountStatementNonSettled_NowPrice.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.DataPassAccountStatementNonSettled_NowPrice.Name = "DataPassAccountStatementNonSettled_NowPrice"
        AddHandler Me.DataPassAccountStatementNonSettled_NowPrice.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataPassAccountStatementNonSettled_NowPrice__GetValue)
        Me.DataPassAccountStatementNonSettled_NowPrice.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataPassAccountStatementNonSettled_NowPrice.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.DataPassAccountStatementNonSettled_NowPrice.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.DataPassAccountStatementNonSettled_NowPrice.Font = New System.Drawing.Font("Arial Unicode MS", 9!)
        Me.DataPassAccountStatementNonSettled_NowPrice.Guid = Nothing
        Me.DataPassAccountStatementNonSettled_NowPrice.Indicator = Nothing
        Me.DataPassAccountStatementNonSettled_NowPrice.Interaction = Nothing
        Me.DataPassAccountStatementNonSettled_NowPrice.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataPassAccountStatementNonSettled_NowPrice.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)))
        Me.DataPassAccountStatementNonSettled_NowPrice.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'DataPassAccountStatementNonSettled_Interest
        '
        Me.DataPassAccountStatementNonSettled_Interest = New Stimulsoft.Report.Components.StiText()
        Me.DataPassAccountStatementNonSettled_Interest.CanGrow = True
        Me.DataPassAccountStatementNonSettled_Interest.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.27, 0, 1.66, 0.76)
        Me.DataPassAccountStatementNonSettled_Interest.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.DataPassAccountStatementNonSettled_Interest.Name = "DataPassAccountStatementNonSettled_Interest"
        AddHandler Me.DataPassAccountStatementNonSettled_Interest.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataPassAccountStatementNonSettled_Interest__GetValue)
        Me.DataPassAccountStatementNonSettled_Interest.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataPassAccountStatementNonSettled_Interest.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.DataPassAccountStatementNonSettled_Interest.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.DataPassAccountStatementNonSettled_Interest.Font = New System.Drawing.Font("Arial Unicode MS", 9!)
        Me.DataPassAccountStatementNonSettled_Interest.Guid = Nothing
        Me.DataPassAccountStatementNonSettled_Interest.Indicator = Nothing
        Me.DataPassAccountStatementNonSettled_Interest.Interaction = Nothing
        Me.DataPassAccountStatementNonSettled_Interest.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataPassAccountStatementNonSettled_Interest.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)))
        Me.DataPassAccountStatementNonSettled_Interest.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.00")
        Me.DataPassAccountStatementNonSettled_Interest.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'DataPassAccountStatementNonSettled_pandl
        '
        Me.DataPassAccountStatementNonSettled_pandl = New Stimulsoft.Report.Components.StiText()
        Me.DataPassAccountStatementNonSettled_pandl.CanGrow = True
        Me.DataPassAccountStatementNonSettled_pandl.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(16.93, 0, 2, 0.76)
        Me.DataPassAccountStatementNonSettled_pandl.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.DataPassAccountStatementNonSettled_pandl.Name = "DataPassAccountStatementNonSettled_pandl"
        AddHandler Me.DataPassAccountStatementNonSettled_pandl.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.DataPassAccountStatementNonSettled_pandl__GetValue)
        Me.DataPassAccountStatementNonSettled_pandl.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.DataPassAccountStatementNonSettled_pandl.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.DataPassAccountStatementNonSettled_pandl.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.DataPassAccountStatementNonSettled_pandl.Font = New System.Drawing.Font("Arial Unicode MS", 9!)
        Me.DataPassAccountStatementNonSettled_pandl.Guid = Nothing
        Me.DataPassAccountStatementNonSettled_pandl.Indicator = Nothing
        Me.DataPassAccountStatementNonSettled_pandl.Interaction = Nothing
        Me.DataPassAccountStatementNonSettled_pandl.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.DataPassAccountStatementNonSettled_pandl.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)))
        Me.DataPassAccountStatementNonSettled_pandl.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.00")
        Me.DataPassAccountStatementNonSettled_pandl.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, True, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'DataN
        '
        Me.DataN.DataSourceName = Nothing
        Me.DataN.Guid = Nothing
        Me.DataN.Interaction = Nothing
        Me.DataN.MasterComponent = Nothing
        '
        'FooterBand1
        '
        Me.FooterBand1 = New Stimulsoft.Report.Components.StiFooterBand()
        Me.FooterBand1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 4.92, 18.94, 0.88)
        Me.FooterBand1.Guid = "ed2774949a714032b7c154e1ea17c095"
        Me.FooterBand1.Name = "FooterBand1"
        Me.FooterBand1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte))), False)
        Me.FooterBand1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        '
        'Tx_sum
        '
        Me.Tx_sum = New Stimulsoft.Report.Components.StiText()
        Me.Tx_sum.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(13.15, 0.22, 1.52, 0.51)
        Me.Tx_sum.Guid = "7cd75dbe017d4f3389d5c9163fc1f453"
        Me.Tx_sum.Name = "Tx_sum"
        AddHandler Me.Tx_sum.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.Tx_sum__GetValue)
        Me.Tx_sum.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.Tx_sum.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.Tx_sum.Font = New System.Drawing.Font("Arial Unicode MS", 10!)
        Me.Tx_sum.Indicator = Nothing
        Me.Tx_sum.Interaction = Nothing
        Me.Tx_sum.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.Tx_sum.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.Tx_sum.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'Text5
        '
        Me.Text5 = New Stimulsoft.Report.Components.StiText()
        Me.Text5.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(14.75, 0.24, 3.76, 0.51)
        Me.Text5.Guid = "559769c428ae47bf990bd31600c0bf6f"
        Me.Text5.Name = "Text5"
        AddHandler Me.Text5.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.Text5__GetValue)
        Me.Text5.Type = CType(2, Stimulsoft.Report.Components.StiSystemTextType)
        Me.Text5.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.Text5.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.Text5.Font = New System.Drawing.Font("Arial Unicode MS", 10!, System.Drawing.FontStyle.Bold)
        Me.Text5.Indicator = Nothing
        Me.Text5.Interaction = Nothing
        Me.Text5.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.Text5.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.Text5.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService("0.00")
        Me.Text5.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.FooterBand1.Interaction = Nothing
        '
        'DataBand1
        '
        Me.DataBand1 = New Stimulsoft.Report.Components.StiDataBand()
        Me.DataBand1.CanShrink = True
        Me.DataBand1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 6.6, 18.94, 2.13)
        Me.DataBand1.KeepChildTogether = True
        Me.DataBand1.KeepDetailsTogether = True
        Me.DataBand1.Name = "DataBand1"
        Me.DataBand1.PrintIfDetailEmpty = True
        Me.DataBand1.Sort = New String(-1) {}
        Me.DataBand1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.DataBand1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        '
        'Panel1
        '
        Me.Panel1 = New Stimulsoft.Report.Components.StiPanel()
        Me.Panel1.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0.16, 0.14, 18.82, 1.93)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.Panel1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.Panel1.Guid = Nothing
        Me.Panel1.Interaction = Nothing
        Me.DataBand1.Guid = Nothing
        Me.DataBand1.Interaction = Nothing
        Me.DataBand1.MasterComponent = Nothing
        '
        'FooterBand5
        '
        Me.FooterBand5 = New Stimulsoft.Report.Components.StiFooterBand()
        Me.FooterBand5.CanShrink = True
        Me.FooterBand5.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 9.53, 18.94, 5.6)
        Me.FooterBand5.Guid = "7185f9783fd44a8c82682e10e97ae273"
        Me.FooterBand5.Name = "FooterBand5"
        Me.FooterBand5.PrintIfEmpty = True
        Me.FooterBand5.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left Or Stimulsoft.Base.Drawing.StiBorderSides.Right Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.FooterBand5.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        '
        'preBalanceTx
        '
        Me.preBalanceTx = New Stimulsoft.Report.Components.StiText()
        Me.preBalanceTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(1.22, 0.73, 2.71, 0.54)
        Me.preBalanceTx.Guid = "1588af4e2cc64f66ba5aaa87d66065e6"
        Me.preBalanceTx.Name = "preBalanceTx"
        Me.preBalanceTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.preBalanceTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.preBalanceTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.preBalanceTx.Indicator = Nothing
        Me.preBalanceTx.Interaction = Nothing
        Me.preBalanceTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.preBalanceTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.preBalanceTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'PandLTx
        '
        Me.PandLTx = New Stimulsoft.Report.Components.StiText()
        Me.PandLTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(1.22, 1.45, 2.71, 0.52)
        Me.PandLTx.Guid = "4713969eb2d14d8a97b2abfb69eef141"
        Me.PandLTx.Name = "PandLTx"
        Me.PandLTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.PandLTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.PandLTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.PandLTx.Indicator = Nothing
        Me.PandLTx.Interaction = Nothing
        Me.PandLTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.PandLTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.PandLTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'depositTx
        '
        Me.depositTx = New Stimulsoft.Report.Components.StiText()
        Me.depositTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(1.22, 2.1, 2.69, 0.6)
        Me.depositTx.Guid = "e194b18b2d3841bba5b1a9eafc8be3d4"
        Me.depositTx.Name = "depositTx"
        Me.depositTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.depositTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.depositTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.depositTx.Indicator = Nothing
        Me.depositTx.Interaction = Nothing
        Me.depositTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.depositTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.depositTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'adjustTx
        '
        Me.adjustTx = New Stimulsoft.Report.Components.StiText()
        Me.adjustTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(1.22, 2.82, 2.69, 0.59)
        Me.adjustTx.Guid = "0d9046b7a4904194918225f3375e190b"
        Me.adjustTx.Name = "adjustTx"
        Me.adjustTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.adjustTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.adjustTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.adjustTx.Indicator = Nothing
        Me.adjustTx.Interaction = Nothing
        Me.adjustTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.adjustTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.adjustTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'interestTx
        '
        Me.interestTx = New Stimulsoft.Report.Components.StiText()
        Me.interestTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(1.22, 3.55, 2.69, 0.56)
        Me.interestTx.Guid = "256fe542ab454e56bf65f3eb46f87044"
        Me.interestTx.Name = "interestTx"
        Me.interestTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.interestTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.interestTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.interestTx.Indicator = Nothing
        Me.interestTx.Interaction = Nothing
        Me.interestTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.interestTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.interestTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'commissionTx
        '
        Me.commissionTx = New Stimulsoft.Report.Components.StiText()
        Me.commissionTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(1.22, 4.23, 2.69, 0.6)
        Me.commissionTx.Guid = "6faa303aa92048788e82823ef33f2ff1"
        Me.commissionTx.Name = "commissionTx"
        Me.commissionTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.commissionTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.commissionTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.commissionTx.Indicator = Nothing
        Me.commissionTx.Interaction = Nothing
        Me.commissionTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.commissionTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.commissionTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'preBalanceValue
        '
        Me.preBalanceValue = New Stimulsoft.Report.Components.StiText()
        Me.preBalanceValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.42, 0.73, 2.69, 0.54)
        Me.preBalanceValue.Guid = "d404060846a14ab78db89bc3b4d29e60"
        Me.preBalanceValue.Name = "preBalanceValue"
        Me.preBalanceValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.preBalanceValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.preBalanceValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.preBalanceValue.Indicator = Nothing
        Me.preBalanceValue.Interaction = Nothing
        Me.preBalanceValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.preBalanceValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.preBalanceValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'PandLValue
        '
        Me.PandLValue = New Stimulsoft.Report.Components.StiText()
        Me.PandLValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.42, 1.45, 2.69, 0.52)
        Me.PandLValue.Guid = "0f68f7a7d4c14ea7b589335210f43fb0"
        Me.PandLValue.Name = "PandLValue"
        Me.PandLValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.PandLValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.PandLValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.PandLValue.Indicator = Nothing
        Me.PandLValue.Interaction = Nothing
        Me.PandLValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.PandLValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.PandLValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'depositValue
        '
        Me.depositValue = New Stimulsoft.Report.Components.StiText()
        Me.depositValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.42, 2.1, 2.69, 0.6)
        Me.depositValue.Guid = "8a383f5281774104a7f972f1f2ea55ca"
        Me.depositValue.Name = "depositValue"
        Me.depositValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.depositValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.depositValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.depositValue.Indicator = Nothing
        Me.depositValue.Interaction = Nothing
        Me.depositValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.depositValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.depositValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'adjustValue
        '
        Me.adjustValue = New Stimulsoft.Report.Components.StiText()
        Me.adjustValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.42, 2.82, 2.69, 0.59)
        Me.adjustValue.Guid = "da05372aa44a478ebc9961433814237a"
        Me.adjustValue.Name = "adjustValue"
        Me.adjustValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.adjustValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.adjustValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.adjustValue.Indicator = Nothing
        Me.adjustValue.Interaction = Nothing
        Me.adjustValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.adjustValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.adjustValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'interestValue
        '
        Me.interestValue = New Stimulsoft.Report.Components.StiText()
        Me.interestValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.42, 3.55, 2.69, 0.56)
        Me.interestValue.Guid = "f6ad7a97d1f34e4ba8a125c359024553"
        Me.interestValue.Name = "interestValue"
        Me.interestValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.interestValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.interestValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.interestValue.Indicator = Nothing
        Me.interestValue.Interaction = Nothing
        Me.interestValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.interestValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.interestValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'commissionValue
        '
        Me.commissionValue = New Stimulsoft.Report.Components.StiText()
        Me.commissionValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(5.42, 4.23, 2.69, 0.6)
        Me.commissionValue.Guid = "4946d1f59db64f7b8e85c39332d86072"
        Me.commissionValue.Name = "commissionValue"
        Me.commissionValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.commissionValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.commissionValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.commissionValue.Indicator = Nothing
        Me.commissionValue.Interaction = Nothing
        Me.commissionValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.commissionValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.commissionValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'ValidMarginTx
        '
        Me.ValidMarginTx = New Stimulsoft.Report.Components.StiText()
        Me.ValidMarginTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.57, 0.73, 2.69, 0.72)
        Me.ValidMarginTx.Guid = "3c289dde83e548bcb893f957e0b29449"
        Me.ValidMarginTx.Name = "ValidMarginTx"
        Me.ValidMarginTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.ValidMarginTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.ValidMarginTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.ValidMarginTx.Indicator = Nothing
        Me.ValidMarginTx.Interaction = Nothing
        Me.ValidMarginTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.ValidMarginTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.ValidMarginTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'MarginRequiredTx
        '
        Me.MarginRequiredTx = New Stimulsoft.Report.Components.StiText()
        Me.MarginRequiredTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.55, 1.51, 2.69, 0.59)
        Me.MarginRequiredTx.Guid = "5a164f45e8714f4ba7fd199f165e5cf2"
        Me.MarginRequiredTx.Name = "MarginRequiredTx"
        Me.MarginRequiredTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.MarginRequiredTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.MarginRequiredTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.MarginRequiredTx.Indicator = Nothing
        Me.MarginRequiredTx.Interaction = Nothing
        Me.MarginRequiredTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.MarginRequiredTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.MarginRequiredTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'BalanceTx
        '
        Me.BalanceTx = New Stimulsoft.Report.Components.StiText()
        Me.BalanceTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.55, 2.23, 2.69, 0.59)
        Me.BalanceTx.Guid = "a83e6eeaa29a4cd08d9d1ed28c1d8e14"
        Me.BalanceTx.Name = "BalanceTx"
        Me.BalanceTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.BalanceTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.BalanceTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.BalanceTx.Indicator = Nothing
        Me.BalanceTx.Interaction = Nothing
        Me.BalanceTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.BalanceTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.BalanceTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'floatingTx
        '
        Me.floatingTx = New Stimulsoft.Report.Components.StiText()
        Me.floatingTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.55, 2.95, 2.69, 0.6)
        Me.floatingTx.Guid = "66c8bce965de48859af5cc79e34d05d3"
        Me.floatingTx.Name = "floatingTx"
        Me.floatingTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.floatingTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.floatingTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.floatingTx.Indicator = Nothing
        Me.floatingTx.Interaction = Nothing
        Me.floatingTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.floatingTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.floatingTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'EquityTx
        '
        Me.EquityTx = New Stimulsoft.Report.Components.StiText()
        Me.EquityTx.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(11.55, 3.65, 2.69, 0.59)
        Me.EquityTx.Guid = "be416a02eab746de9a04eaf08fb47380"
        Me.EquityTx.Name = "EquityTx"
        Me.EquityTx.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.EquityTx.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.EquityTx.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.EquityTx.Indicator = Nothing
        Me.EquityTx.Interaction = Nothing
        Me.EquityTx.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.EquityTx.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.EquityTx.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'ValidMarginValue
        '
        Me.ValidMarginValue = New Stimulsoft.Report.Components.StiText()
        Me.ValidMarginValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.91, 0.73, 2.69, 0.72)
        Me.ValidMarginValue.Guid = "f57d9ec4f0b24f6c8bd6a7f3e86ae3b5"
        Me.ValidMarginValue.Name = "ValidMarginValue"
        Me.ValidMarginValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.ValidMarginValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.ValidMarginValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.ValidMarginValue.Indicator = Nothing
        Me.ValidMarginValue.Interaction = Nothing
        Me.ValidMarginValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.ValidMarginValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.ValidMarginValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'MarginRequiredValue
        '
        Me.MarginRequiredValue = New Stimulsoft.Report.Components.StiText()
        Me.MarginRequiredValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.91, 1.51, 2.69, 0.59)
        Me.MarginRequiredValue.Guid = "0542a0035ee842d6b7ea4fc3e36b397f"
        Me.MarginRequiredValue.Name = "MarginRequiredValue"
        Me.MarginRequiredValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.MarginRequiredValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.MarginRequiredValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.MarginRequiredValue.Indicator = Nothing
        Me.MarginRequiredValue.Interaction = Nothing
        Me.MarginRequiredValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.MarginRequiredValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.MarginRequiredValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'BalanceValue
        '
        Me.BalanceValue = New Stimulsoft.Report.Components.StiText()
        Me.BalanceValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.91, 2.23, 2.69, 0.59)
        Me.BalanceValue.Guid = "277d9f9ce7ba4e2e92966acff8f49371"
        Me.BalanceValue.Name = "BalanceValue"
        Me.BalanceValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.BalanceValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.BalanceValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.BalanceValue.Indicator = Nothing
        Me.BalanceValue.Interaction = Nothing
        Me.BalanceValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.BalanceValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.BalanceValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'floatingValue
        '
        Me.floatingValue = New Stimulsoft.Report.Components.StiText()
        Me.floatingValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.91, 2.95, 2.69, 0.69)
        Me.floatingValue.Guid = "2bf9bbc4efd943a28867f7bebe7799af"
        Me.floatingValue.Name = "floatingValue"
        Me.floatingValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.floatingValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.floatingValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.floatingValue.Indicator = Nothing
        Me.floatingValue.Interaction = Nothing
        Me.floatingValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.floatingValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.floatingValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'EquityValue
        '
        Me.EquityValue = New Stimulsoft.Report.Components.StiText()
        Me.EquityValue.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(15.91, 3.65, 2.69, 0.59)
        Me.EquityValue.Guid = "740561c49dce4bf2919e441a633584ef"
        Me.EquityValue.Name = "EquityValue"
        Me.EquityValue.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.EquityValue.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.EquityValue.Font = New System.Drawing.Font("Arial Unicode MS", 11!)
        Me.EquityValue.Indicator = Nothing
        Me.EquityValue.Interaction = Nothing
        Me.EquityValue.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.EquityValue.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.EquityValue.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        '
        'Text36
        '
        Me.Text36 = New Stimulsoft.Report.Components.StiText()
        Me.Text36.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 0, 18.97, 0.54)
        Me.Text36.Guid = "0a03a0d691254ac5839cff074eb6b91d"
        Me.Text36.Name = "Text36"
        AddHandler Me.Text36.GetValue, New Stimulsoft.Report.Events.StiGetValueEventHandler(AddressOf Me.Text36__GetValue)
        Me.Text36.Type = CType(2, Stimulsoft.Report.Components.StiSystemTextType)
        Me.Text36.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.Text36.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(220, Byte), CType(220, Byte), CType(220, Byte)))
        Me.Text36.Font = New System.Drawing.Font("Arial Unicode MS", 12!)
        Me.Text36.Indicator = Nothing
        Me.Text36.Interaction = Nothing
        Me.Text36.Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
        Me.Text36.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(38, Byte), CType(38, Byte), CType(38, Byte)))
        Me.Text36.TextOptions = New Stimulsoft.Base.Drawing.StiTextOptions(False, False, False, 0!, System.Drawing.Text.HotkeyPrefix.None, System.Drawing.StringTrimming.None)
        Me.FooterBand5.Interaction = Nothing
        '
        'subReport_2
        '
        Me.subReport_2.ExcelSheetValue = Nothing
        Me.subReport_2.Interaction = Nothing
        Me.subReport_2.Margins = New Stimulsoft.Report.Components.StiMargins(1, 1, 1, 1)
        Me.subReport_2_Watermark = New Stimulsoft.Report.Components.StiWatermark()
        Me.subReport_2_Watermark.Font = New System.Drawing.Font("Arial", 100!)
        Me.subReport_2_Watermark.Image = Nothing
        Me.subReport_2_Watermark.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(50, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte)))

        Me.PassAccountStatementMrt_PrinterSettings = New Stimulsoft.Report.Print.StiPrinterSettings()
        Me.StyleDataSStyle = New Stimulsoft.Report.StiStyle()
#End Region

#Region "Report Styles"
        '
        'StyleDataSStyle
        '
        Me.StyleDataSStyle.Description = "Style based on formating of 'DataS' component"
        Me.StyleDataSStyle.HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Center
        Me.StyleDataSStyle.Name = "DataSStyle"
        Me.StyleDataSStyle.StyleCode = Stimulsoft.Report.StiStyleCode.None
        Me.StyleDataSStyle.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Me.StyleDataSStyle.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Left Or Stimulsoft.Base.Drawing.StiBorderSides.Right, System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(198, Byte), CType(189, Byte), CType(189, Byte)), 0.5, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 1, New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(0, Byte), CType(0, Byte), CType(0, Byte))), False)
        Me.StyleDataSStyle.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Windows.Media.Color.FromArgb(CType(255, Byte), CType(243, Byte), CType(243, Byte), CType(243, Byte)))
        Me.StyleDataSStyle.Font = New System.Drawing.Font("Arial Unicode MS", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StyleDataSStyle.Image = Nothing
        Me.StyleDataSStyle.TextBrush = New Stimulsoft.Base.Drawing.StiEmptyBrush()

#End Region

#Region "Report Pages & Components"
        Me.PrinterSettings = Me.PassAccountStatementMrt_PrinterSettings

        '  Page1
        Me.Page1.Report = Me
        Me.Page1.Watermark = Page1_Watermark
        '
        'PageFooterBand1
        '
        Me.PageFooterBand1.Page = Me.Page1
        Me.PageFooterBand1.Parent = Me.Page1
        '
        'Text3
        '
        Me.Text3.Page = Me.Page1
        Me.Text3.Parent = Me.PageFooterBand1
        '
        'Text1
        '
        Me.Text1.Page = Me.Page1
        Me.Text1.Parent = Me.Page1
        '
        'ReportTitleBand1
        '
        Me.ReportTitleBand1.Page = Me.Page1
        Me.ReportTitleBand1.Parent = Me.Page1
        '
        'ReportTitle
        '
        Me.ReportTitle.Page = Me.Page1
        Me.ReportTitle.Parent = Me.ReportTitleBand1
        '
        'AgentName
        '
        Me.AgentName.Page = Me.Page1
        Me.AgentName.Parent = Me.ReportTitleBand1
        '
        'NowTime
        '
        Me.NowTime.Page = Me.Page1
        Me.NowTime.Parent = Me.ReportTitleBand1
        '
        'FromDate
        '
        Me.FromDate.Page = Me.Page1
        Me.FromDate.Parent = Me.ReportTitleBand1
        '
        'ToDate
        '
        Me.ToDate.Page = Me.Page1
        Me.ToDate.Parent = Me.ReportTitleBand1
        '
        'HorizontalLinePrimitive1
        '
        Me.HorizontalLinePrimitive1.Page = Me.Page1
        Me.HorizontalLinePrimitive1.Parent = Me.ReportTitleBand1
        '
        'DataBand3
        '
        Me.DataBand3.Page = Me.Page1
        Me.DataBand3.Parent = Me.Page1
        '
        'SubReport1
        '
        Me.SubReport1.Page = Me.Page1
        Me.SubReport1.Parent = Me.DataBand3
        '
        'SubReport2
        '
        Me.SubReport2.Page = Me.Page1
        Me.SubReport2.Parent = Me.DataBand3


        ' subReport_1
        ' 
        Me.subReport_1.Report = Me
        Me.subReport_1.Watermark = subReport_1_Watermark


        '
        'ReportTitleBand2
        '
        Me.ReportTitleBand2.Page = Me.subReport_1
        Me.ReportTitleBand2.Parent = Me.subReport_1
        '
        'SettledTitle
        '
        Me.SettledTitle.Page = Me.subReport_1
        Me.SettledTitle.Parent = Me.ReportTitleBand2
        '
        'HeaderBand2
        '
        Me.HeaderBand2.Page = Me.subReport_1
        Me.HeaderBand2.Parent = Me.subReport_1
        '
        'SSYSDT
        '
        Me.SSYSDT.Page = Me.subReport_1
        Me.SSYSDT.Parent = Me.HeaderBand2
        '
        'STN
        '
        Me.STN.Page = Me.subReport_1
        Me.STN.Parent = Me.HeaderBand2
        '
        'SP
        '
        Me.SP.Page = Me.subReport_1
        Me.SP.Parent = Me.HeaderBand2
        '
        'SBuy
        '
        Me.SBuy.Page = Me.subReport_1
        Me.SBuy.Parent = Me.HeaderBand2
        '
        'SSell
        '
        Me.SSell.Page = Me.subReport_1
        Me.SSell.Parent = Me.HeaderBand2
        '
        'PandL
        '
        Me.PandL.Page = Me.subReport_1
        Me.PandL.Parent = Me.HeaderBand2
        '
        'Sprice
        '
        Me.Sprice.Page = Me.subReport_1
        Me.Sprice.Parent = Me.HeaderBand2
        '
        'Commission
        '
        Me.Commission.Page = Me.subReport_1
        Me.Commission.Parent = Me.HeaderBand2
        '
        'DataS
        '
        Me.DataS.Page = Me.subReport_1
        Me.DataS.Parent = Me.subReport_1
        '
        'DataPassAccountStatementSettled_SystemDate
        '
        Me.DataPassAccountStatementSettled_SystemDate.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_SystemDate.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_TransactionNumber
        '
        Me.DataPassAccountStatementSettled_TransactionNumber.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_TransactionNumber.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_Transaction_Product
        '
        Me.DataPassAccountStatementSettled_Transaction_Product.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_Transaction_Product.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_Buy
        '
        Me.DataPassAccountStatementSettled_Buy.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_Buy.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_Sell
        '
        Me.DataPassAccountStatementSettled_Sell.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_Sell.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_Price
        '
        Me.DataPassAccountStatementSettled_Price.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_Price.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_SettledPositionPandL
        '
        Me.DataPassAccountStatementSettled_SettledPositionPandL.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_SettledPositionPandL.Parent = Me.DataS
        '
        'DataPassAccountStatementSettled_Commission
        '
        Me.DataPassAccountStatementSettled_Commission.Page = Me.subReport_1
        Me.DataPassAccountStatementSettled_Commission.Parent = Me.DataS
        '
        'FooterBand4
        '
        Me.FooterBand4.Page = Me.subReport_1
        Me.FooterBand4.Parent = Me.subReport_1
        '
        'tx_sum1
        '
        Me.tx_sum1.Page = Me.subReport_1
        Me.tx_sum1.Parent = Me.FooterBand4
        '
        'Text4
        '
        Me.Text4.Page = Me.subReport_1
        Me.Text4.Parent = Me.FooterBand4


        ' subReport_2
        ' 
        Me.subReport_2.Report = Me
        Me.subReport_2.Watermark = subReport_2_Watermark
        '
        'ReportTitleBand3
        '
        Me.ReportTitleBand3.Page = Me.subReport_2
        Me.ReportTitleBand3.Parent = Me.subReport_2
        '
        'NonSettledTitle
        '
        Me.NonSettledTitle.Page = Me.subReport_2
        Me.NonSettledTitle.Parent = Me.ReportTitleBand3
        '
        'HeaderBand8
        '
        Me.HeaderBand8.Page = Me.subReport_2
        Me.HeaderBand8.Parent = Me.subReport_2
        '
        'NSYS
        '
        Me.NSYS.Page = Me.subReport_2
        Me.NSYS.Parent = Me.HeaderBand8
        '
        'NTN
        '
        Me.NTN.Page = Me.subReport_2
        Me.NTN.Parent = Me.HeaderBand8
        '
        'NP
        '
        Me.NP.Page = Me.subReport_2
        Me.NP.Parent = Me.HeaderBand8
        '
        'NBuy
        '
        Me.NBuy.Page = Me.subReport_2
        Me.NBuy.Parent = Me.HeaderBand8
        '
        'NSell
        '
        Me.NSell.Page = Me.subReport_2
        Me.NSell.Parent = Me.HeaderBand8
        '
        'NINT
        '
        Me.NINT.Page = Me.subReport_2
        Me.NINT.Parent = Me.HeaderBand8
        '
        'Npandl
        '
        Me.Npandl.Page = Me.subReport_2
        Me.Npandl.Parent = Me.HeaderBand8
        '
        'NPrice
        '
        Me.NPrice.Page = Me.subReport_2
        Me.NPrice.Parent = Me.HeaderBand8
        '
        'NNPrice
        '
        Me.NNPrice.Page = Me.subReport_2
        Me.NNPrice.Parent = Me.HeaderBand8
        '
        'DataN
        '
        Me.DataN.Page = Me.subReport_2
        Me.DataN.Parent = Me.subReport_2
        '
        'DataPassAccountStatementNonSettled_SystemDate
        '
        Me.DataPassAccountStatementNonSettled_SystemDate.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_SystemDate.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_TransactionNumber
        '
        Me.DataPassAccountStatementNonSettled_TransactionNumber.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_TransactionNumber.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_Transaction_Product
        '
        Me.DataPassAccountStatementNonSettled_Transaction_Product.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_Transaction_Product.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_Buy
        '
        Me.DataPassAccountStatementNonSettled_Buy.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_Buy.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_Sell
        '
        Me.DataPassAccountStatementNonSettled_Sell.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_Sell.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_Price
        '
        Me.DataPassAccountStatementNonSettled_Price.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_Price.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_NowPrice
        '
        Me.DataPassAccountStatementNonSettled_NowPrice.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_NowPrice.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_Interest
        '
        Me.DataPassAccountStatementNonSettled_Interest.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_Interest.Parent = Me.DataN
        '
        'DataPassAccountStatementNonSettled_pandl
        '
        Me.DataPassAccountStatementNonSettled_pandl.Page = Me.subReport_2
        Me.DataPassAccountStatementNonSettled_pandl.Parent = Me.DataN
        '
        'FooterBand1
        '
        Me.FooterBand1.Page = Me.subReport_2
        Me.FooterBand1.Parent = Me.subReport_2
        '
        'Tx_sum
        '
        Me.Tx_sum.Page = Me.subReport_2
        Me.Tx_sum.Parent = Me.FooterBand1
        '
        'Text5
        '
        Me.Text5.Page = Me.subReport_2
        Me.Text5.Parent = Me.FooterBand1
        '
        'DataBand1
        '
        Me.DataBand1.Page = Me.subReport_2
        Me.DataBand1.Parent = Me.subReport_2
        '
        'Panel1
        '
        Me.Panel1.Page = Me.subReport_2
        Me.Panel1.Parent = Me.DataBand1
        '
        'FooterBand5
        '
        Me.FooterBand5.Page = Me.subReport_2
        Me.FooterBand5.Parent = Me.subReport_2
        '
        'preBalanceTx
        '
        Me.preBalanceTx.Page = Me.subReport_2
        Me.preBalanceTx.Parent = Me.FooterBand5
        '
        'PandLTx
        '
        Me.PandLTx.Page = Me.subReport_2
        Me.PandLTx.Parent = Me.FooterBand5
        '
        'depositTx
        '
        Me.depositTx.Page = Me.subReport_2
        Me.depositTx.Parent = Me.FooterBand5
        '
        'adjustTx
        '
        Me.adjustTx.Page = Me.subReport_2
        Me.adjustTx.Parent = Me.FooterBand5
        '
        'interestTx
        '
        Me.interestTx.Page = Me.subReport_2
        Me.interestTx.Parent = Me.FooterBand5
        '
        'commissionTx
        '
        Me.commissionTx.Page = Me.subReport_2
        Me.commissionTx.Parent = Me.FooterBand5
        '
        'preBalanceValue
        '
        Me.preBalanceValue.Page = Me.subReport_2
        Me.preBalanceValue.Parent = Me.FooterBand5
        '
        'PandLValue
        '
        Me.PandLValue.Page = Me.subReport_2
        Me.PandLValue.Parent = Me.FooterBand5
        '
        'depositValue
        '
        Me.depositValue.Page = Me.subReport_2
        Me.depositValue.Parent = Me.FooterBand5
        '
        'adjustValue
        '
        Me.adjustValue.Page = Me.subReport_2
        Me.adjustValue.Parent = Me.FooterBand5
        '
        'interestValue
        '
        Me.interestValue.Page = Me.subReport_2
        Me.interestValue.Parent = Me.FooterBand5
        '
        'commissionValue
        '
        Me.commissionValue.Page = Me.subReport_2
        Me.commissionValue.Parent = Me.FooterBand5
        '
        'ValidMarginTx
        '
        Me.ValidMarginTx.Page = Me.subReport_2
        Me.ValidMarginTx.Parent = Me.FooterBand5
        '
        'MarginRequiredTx
        '
        Me.MarginRequiredTx.Page = Me.subReport_2
        Me.MarginRequiredTx.Parent = Me.FooterBand5
        '
        'BalanceTx
        '
        Me.BalanceTx.Page = Me.subReport_2
        Me.BalanceTx.Parent = Me.FooterBand5
        '
        'floatingTx
        '
        Me.floatingTx.Page = Me.subReport_2
        Me.floatingTx.Parent = Me.FooterBand5
        '
        'EquityTx
        '
        Me.EquityTx.Page = Me.subReport_2
        Me.EquityTx.Parent = Me.FooterBand5
        '
        'ValidMarginValue
        '
        Me.ValidMarginValue.Page = Me.subReport_2
        Me.ValidMarginValue.Parent = Me.FooterBand5
        '
        'MarginRequiredValue
        '
        Me.MarginRequiredValue.Page = Me.subReport_2
        Me.MarginRequiredValue.Parent = Me.FooterBand5
        '
        'BalanceValue
        '
        Me.BalanceValue.Page = Me.subReport_2
        Me.BalanceValue.Parent = Me.FooterBand5
        '
        'floatingValue
        '
        Me.floatingValue.Page = Me.subReport_2
        Me.floatingValue.Parent = Me.FooterBand5
        '
        'EquityValue
        '
        Me.EquityValue.Page = Me.subReport_2
        Me.EquityValue.Parent = Me.FooterBand5
        '
        'Text36
        '
        Me.Text36.Page = Me.subReport_2
        Me.Text36.Parent = Me.FooterBand5
#End Region

#Region "Report Events"
        AddHandler DataS.BeginRender, New System.EventHandler(AddressOf DataS__BeginRender)
        AddHandler DataS.EndRender, New System.EventHandler(AddressOf DataS__EndRender)
        AddHandler DataN.BeginRender, New System.EventHandler(AddressOf DataN__BeginRender)
        AddHandler DataN.EndRender, New System.EventHandler(AddressOf DataN__EndRender)
        AddHandler DataS.Rendering, New System.EventHandler(AddressOf DataS__Rendering)
        AddHandler DataN.Rendering, New System.EventHandler(AddressOf DataN__Rendering)
        AddHandler Me.EndRender, New System.EventHandler(AddressOf Me.PassAccountStatementMrtWordsToEnd__EndRender)
#End Region

#Region "Report Aggregates"
        Me.AggregateFunctions = New Object() {Text4_Sum, Text5_Sum}
#End Region

#Region "Report Collections"
        ' PageFooterBand1.Components
        ' 
        Me.PageFooterBand1.Components.Clear()
        Me.PageFooterBand1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.Text3})
        ' ReportTitleBand1.Components
        ' 
        Me.ReportTitleBand1.Components.Clear()
        Me.ReportTitleBand1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.ReportTitle, Me.AgentName, Me.NowTime, Me.FromDate, Me.ToDate, Me.HorizontalLinePrimitive1})
        ' DataBand3.Components
        ' 
        Me.DataBand3.Components.Clear()
        Me.DataBand3.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.SubReport1, Me.SubReport2})
        ' Page1.Components
        ' 
        Me.Page1.Components.Clear()
        Me.Page1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.PageFooterBand1, Me.Text1, Me.ReportTitleBand1, Me.DataBand3})
        ' ReportTitleBand2.Components
        ' 
        Me.ReportTitleBand2.Components.Clear()
        Me.ReportTitleBand2.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.SettledTitle})
        ' HeaderBand2.Components
        ' 
        Me.HeaderBand2.Components.Clear()
        Me.HeaderBand2.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.SSYSDT, Me.STN, Me.SP, Me.SBuy, Me.SSell, Me.PandL, Me.Sprice, Me.Commission})
        ' DataS.Components
        ' 
        Me.DataS.Components.Clear()
        Me.DataS.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.DataPassAccountStatementSettled_SystemDate, Me.DataPassAccountStatementSettled_TransactionNumber, Me.DataPassAccountStatementSettled_Transaction_Product, _
            Me.DataPassAccountStatementSettled_Buy, Me.DataPassAccountStatementSettled_Sell, Me.DataPassAccountStatementSettled_Price, Me.DataPassAccountStatementSettled_SettledPositionPandL, Me.DataPassAccountStatementSettled_Commission})
        ' FooterBand4.Components
        ' 
        Me.FooterBand4.Components.Clear()
        Me.FooterBand4.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.tx_sum1, Me.Text4})
        ' subReport_1.Components
        ' 
        Me.subReport_1.Components.Clear()
        Me.subReport_1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.ReportTitleBand2, Me.HeaderBand2, Me.DataS, Me.FooterBand4})


        ' 
        ' ReportTitleBand3.Components
        ' 
        Me.ReportTitleBand3.Components.Clear()
        Me.ReportTitleBand3.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.NonSettledTitle})
        ' HeaderBand8.Components
        ' 
        Me.HeaderBand8.Components.Clear()
        Me.HeaderBand8.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.NSYS, Me.NTN, Me.NP, Me.NBuy, Me.NSell, Me.NINT, Me.Npandl, Me.NPrice, Me.NNPrice})
        ' DataN.Components
        ' 
        Me.DataN.Components.Clear()
        Me.DataN.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.DataPassAccountStatementNonSettled_SystemDate, Me.DataPassAccountStatementNonSettled_TransactionNumber, Me.DataPassAccountStatementNonSettled_Transaction_Product, _
            Me.DataPassAccountStatementNonSettled_Buy, Me.DataPassAccountStatementNonSettled_Sell, Me.DataPassAccountStatementNonSettled_Price, Me.DataPassAccountStatementNonSettled_NowPrice, Me.DataPassAccountStatementNonSettled_Interest, Me.DataPassAccountStatementNonSettled_pandl})
        ' FooterBand1.Components
        ' 
        Me.FooterBand1.Components.Clear()
        Me.FooterBand1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.Tx_sum, Me.Text5})
        ' DataBand1.Components
        ' 
        Me.DataBand1.Components.Clear()
        Me.DataBand1.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.Panel1})
        ' FooterBand5.Components
        ' 
        Me.FooterBand5.Components.Clear()
        Me.FooterBand5.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.preBalanceTx, Me.PandLTx, Me.depositTx, Me.adjustTx, Me.interestTx, Me.commissionTx, Me.preBalanceValue, Me.PandLValue, _
            Me.depositValue, Me.adjustValue, Me.interestValue, Me.commissionValue, Me.ValidMarginTx, Me.MarginRequiredTx, Me.BalanceTx, Me.floatingTx, Me.EquityTx, Me.ValidMarginValue, _
            Me.MarginRequiredValue, Me.BalanceValue, Me.floatingValue, Me.EquityValue, Me.Text36})
        ' subReport_2.Components
        ' 
        Me.subReport_2.Components.Clear()
        Me.subReport_2.Components.AddRange(New Stimulsoft.Report.Components.StiComponent() {Me.ReportTitleBand3, Me.HeaderBand8, Me.DataN, Me.FooterBand1, Me.DataBand1, Me.FooterBand5})


        ' 
        '  Pages
        ' 
        Me.Pages.Clear()
        Me.Pages.AddRange(New Stimulsoft.Report.Components.StiPage() {Me.Page1, Me.subReport_1, Me.subReport_2})
        ' 
        '  Styles
        ' 
        Me.Styles.Clear()
        Me.Styles.AddRange(New Stimulsoft.Report.StiBaseStyle() {Me.StyleDataSStyle})


#End Region

        Me.Dictionary.BusinessObjects.Add(Me.Data)
    End Sub

End Class
