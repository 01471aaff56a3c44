' First half of the statement report's designer code (the part InitializeComponent2 continues): creates the
' pages, bands, texts, primitives and the Data business object, with the names, places, links and formats of
' PassAccountStatementMrt.designer.vb, and wires the GetValue handlers InitializeComponent2 leaves out.
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Components.TextFormats
Imports Stimulsoft.Report.Dictionary

Partial Public Class PassAccountStatementMrtWaterMark

    Private Sub InitializeComponent()
        Me.Data = New DataBusinessObject()
        Me.Text4_Sum = New StiSumDecimalFunctionService()
        Me.Text5_Sum = New StiSumDecimalFunctionService()
        Me.ReportName = "PassAccountStatementMrtWaterMark"
        '
        'Page1: title, the two sub-reports, page footer
        '
        Me.Page1 = New StiPage()
        Me.Page1.Guid = "bc87087b51504ec4a2c993f1ce116455"
        Me.Page1.Name = "Page1"
        Me.Page1.PageHeight = 29.7R
        Me.Page1.PageWidth = 21.0R
        Me.Page1.Margins = New StiMargins(1.0R, 1.0R, 1.0R, 0.2R)
        Me.Page1_Watermark = New StiWatermark()
        Me.PageFooterBand1 = New StiPageFooterBand()
        Me.PageFooterBand1.Name = "PageFooterBand1"
        Me.PageFooterBand1.ClientRectangle = New RectangleD(0.0R, 27.88R, 19.0R, 0.62R)
        Me.Text3 = NewText("Text3", 16.0R, 0.0R, 3.0R, 0.51R)
        AddHandler Me.Text3.GetValue, AddressOf Me.Text3__GetValue
        Me.Text1 = NewText("Text1", 24.91R, 27.18R, 2.58R, 0.51R)
        AddHandler Me.Text1.GetValue, AddressOf Me.Text1__GetValue
        Me.ReportTitleBand1 = New StiReportTitleBand()
        Me.ReportTitleBand1.Name = "ReportTitleBand1"
        Me.ReportTitleBand1.ClientRectangle = New RectangleD(0.0R, 0.4R, 19.0R, 2.7R)
        Me.ReportTitle = NewText("ReportTitle", 0.0R, 0.0R, 3.85R, 0.64R)
        AddHandler Me.ReportTitle.GetValue, AddressOf Me.ReportTitle__GetValue
        Me.AgentName = NewText("AgentName", 14.92R, 0.74R, 3.93R, 0.53R)
        AddHandler Me.AgentName.GetValue, AddressOf Me.AgentName__GetValue
        Me.NowTime = NewText("NowTime", 14.92R, 0.02R, 4.06R, 0.51R)
        AddHandler Me.NowTime.GetValue, AddressOf Me.NowTime__GetValue
        Me.FromDate = NewText("FromDate", 14.89R, 1.31R, 4.06R, 0.58R)
        AddHandler Me.FromDate.GetValue, AddressOf Me.FromDate__GetValue
        Me.ToDate = NewText("ToDate", 14.92R, 1.92R, 4.06R, 0.52R)
        AddHandler Me.ToDate.GetValue, AddressOf Me.ToDate__GetValue
        Me.HorizontalLinePrimitive1 = New StiHorizontalLinePrimitive()
        Me.HorizontalLinePrimitive1.Name = "HorizontalLinePrimitive1"
        Me.HorizontalLinePrimitive1.ClientRectangle = New RectangleD(0.05R, 0.66R, 18.93R, 0.0254R)
        Me.DataBand3 = New StiDataBand()
        Me.DataBand3.Name = "DataBand3"
        Me.DataBand3.ClientRectangle = New RectangleD(0.0R, 3.9R, 19.0R, 3.02R)
        Me.SubReport1 = New StiSubReport()
        Me.SubReport1.Name = "SubReport1"
        Me.SubReport1.ClientRectangle = New RectangleD(0.01R, 0.06R, 18.94R, 0.69R)
        Me.SubReport1.SubReportPageGuid = "2197ec8006e94caca8a1753d9beb838a"
        Me.SubReport2 = New StiSubReport()
        Me.SubReport2.Name = "SubReport2"
        Me.SubReport2.ClientRectangle = New RectangleD(0.01R, 2.08R, 18.94R, 0.69R)
        Me.SubReport2.SubReportPageGuid = "748143bf7e244d8fbd81ef1e0bc0a4d7"
        '
        'subReport_1: settled trades (DataS over Data.PassAccountStatementSettled) and their total
        '
        Me.subReport_1 = New StiPage()
        Me.subReport_1.Guid = "2197ec8006e94caca8a1753d9beb838a"
        Me.subReport_1.Name = "subReport_1"
        Me.subReport_1.PageHeight = 29.7R
        Me.subReport_1.PageWidth = 20.94R
        Me.subReport_1.Margins = New StiMargins(1.0R, 1.0R, 1.0R, 1.0R)
        Me.subReport_1_Watermark = New StiWatermark()
        Me.ReportTitleBand2 = New StiReportTitleBand()
        Me.ReportTitleBand2.Name = "ReportTitleBand2"
        Me.ReportTitleBand2.ClientRectangle = New RectangleD(0.0R, 0.4R, 18.94R, 0.62R)
        Me.SettledTitle = NewText("SettledTitle", 0.05R, 0.0R, 2.93R, 0.59R)
        AddHandler Me.SettledTitle.GetValue, AddressOf Me.SettledTitle__GetValue
        Me.HeaderBand2 = New StiHeaderBand()
        Me.HeaderBand2.Name = "HeaderBand2"
        Me.HeaderBand2.ClientRectangle = New RectangleD(0.0R, 1.82R, 18.94R, 0.71R)
        Me.HeaderBand2.PrintIfEmpty = True
        Me.SSYSDT = NewText("SSYSDT", 0.08R, 0.0R, 2.4R, 0.7R)
        Me.SSYSDT.TextFormat = New StiDateFormatService("d", " ")
        AddHandler Me.SSYSDT.GetValue, AddressOf Me.SSYSDT__GetValue
        Me.STN = NewText("STN", 2.53R, 0.0R, 3.42R, 0.7R)
        AddHandler Me.STN.GetValue, AddressOf Me.STN__GetValue
        Me.SP = NewText("SP", 5.95R, 0.0R, 2.7R, 0.7R)
        AddHandler Me.SP.GetValue, AddressOf Me.SP__GetValue
        Me.SBuy = NewText("SBuy", 8.65R, 0.0R, 1.97R, 0.7R)
        AddHandler Me.SBuy.GetValue, AddressOf Me.SBuy__GetValue
        Me.SSell = NewText("SSell", 10.62R, 0.0R, 2.29R, 0.7R)
        AddHandler Me.SSell.GetValue, AddressOf Me.SSell__GetValue
        Me.PandL = NewText("PandL", 17.11R, 0.0R, 1.81R, 0.7R)
        AddHandler Me.PandL.GetValue, AddressOf Me.PandL__GetValue
        Me.Sprice = NewText("Sprice", 12.91R, 0.0R, 2.07R, 0.7R)
        AddHandler Me.Sprice.GetValue, AddressOf Me.Sprice__GetValue
        Me.Commission = NewText("Commission", 15.02R, 0.0R, 2.08R, 0.7R)
        AddHandler Me.Commission.GetValue, AddressOf Me.Commission__GetValue
        Me.DataS = New StiDataBand()
        Me.DataS.Name = "DataS"
        Me.DataS.ClientRectangle = New RectangleD(0.0R, 3.33R, 18.94R, 0.76R)
        Me.DataS.BusinessObjectGuid = "8e351451a2ce446e9cf66d2da24bd07a"
        Me.DataPassAccountStatementSettled_SystemDate = NewText("DataPassAccountStatementSettled_SystemDate", 0.08R, 0.0R, 2.4R, 0.76R)
        Me.DataPassAccountStatementSettled_SystemDate.TextFormat = New StiDateFormatService("d", " ")
        AddHandler Me.DataPassAccountStatementSettled_SystemDate.GetValue, AddressOf Me.DataPassAccountStatementSettled_SystemDate__GetValue
        Me.DataPassAccountStatementSettled_TransactionNumber = NewText("DataPassAccountStatementSettled_TransactionNumber", 2.53R, 0.0R, 3.42R, 0.76R)
        AddHandler Me.DataPassAccountStatementSettled_TransactionNumber.GetValue, AddressOf Me.DataPassAccountStatementSettled_TransactionNumber__GetValue
        Me.DataPassAccountStatementSettled_Transaction_Product = NewText("DataPassAccountStatementSettled_Transaction_Product", 5.95R, 0.0R, 2.7R, 0.76R)
        AddHandler Me.DataPassAccountStatementSettled_Transaction_Product.GetValue, AddressOf Me.DataPassAccountStatementSettled_Transaction_Product__GetValue
        Me.DataPassAccountStatementSettled_Buy = NewText("DataPassAccountStatementSettled_Buy", 8.65R, 0.0R, 1.97R, 0.76R)
        Me.DataPassAccountStatementSettled_Buy.TextFormat = New StiCustomFormatService("0.0")
        AddHandler Me.DataPassAccountStatementSettled_Buy.GetValue, AddressOf Me.DataPassAccountStatementSettled_Buy__GetValue
        Me.DataPassAccountStatementSettled_Sell = NewText("DataPassAccountStatementSettled_Sell", 10.62R, 0.0R, 2.29R, 0.76R)
        Me.DataPassAccountStatementSettled_Sell.TextFormat = New StiCustomFormatService("0.0")
        AddHandler Me.DataPassAccountStatementSettled_Sell.GetValue, AddressOf Me.DataPassAccountStatementSettled_Sell__GetValue
        Me.DataPassAccountStatementSettled_Price = NewText("DataPassAccountStatementSettled_Price", 12.91R, 0.0R, 2.1R, 0.76R)
        AddHandler Me.DataPassAccountStatementSettled_Price.GetValue, AddressOf Me.DataPassAccountStatementSettled_Price__GetValue
        Me.DataPassAccountStatementSettled_SettledPositionPandL = NewText("DataPassAccountStatementSettled_SettledPositionPandL", 17.11R, 0.0R, 1.81R, 0.76R)
        Me.DataPassAccountStatementSettled_SettledPositionPandL.TextFormat = New StiCustomFormatService("0.00")
        AddHandler Me.DataPassAccountStatementSettled_SettledPositionPandL.GetValue, AddressOf Me.DataPassAccountStatementSettled_SettledPositionPandL__GetValue
        Me.DataPassAccountStatementSettled_Commission = NewText("DataPassAccountStatementSettled_Commission", 15.02R, 0.0R, 2.03R, 0.76R)
        Me.DataPassAccountStatementSettled_Commission.TextFormat = New StiCustomFormatService("0.00")
        AddHandler Me.DataPassAccountStatementSettled_Commission.GetValue, AddressOf Me.DataPassAccountStatementSettled_Commission__GetValue
        Me.FooterBand4 = New StiFooterBand()
        Me.FooterBand4.Name = "FooterBand4"
        Me.FooterBand4.ClientRectangle = New RectangleD(0.0R, 4.89R, 18.94R, 0.91R)
        Me.tx_sum1 = NewText("tx_sum1", 13.15R, 0.32R, 1.52R, 0.51R)
        AddHandler Me.tx_sum1.GetValue, AddressOf Me.tx_sum1__GetValue
        Me.Text4 = NewText("Text4", 14.75R, 0.32R, 3.76R, 0.51R)
        Me.Text4.TextFormat = New StiCustomFormatService("0.00")
        AddHandler Me.Text4.GetValue, AddressOf Me.Text4__GetValue
        '
        'subReport_2: open positions (DataN over Data.PassAccountStatementNonSettled); InitializeComponent2 adds
        'the rest of DataN, its total and the account balance footer
        '
        Me.subReport_2 = New StiPage()
        Me.subReport_2.Guid = "748143bf7e244d8fbd81ef1e0bc0a4d7"
        Me.subReport_2.Name = "subReport_2"
        Me.subReport_2.PageHeight = 29.7R
        Me.subReport_2.PageWidth = 20.94R
        Me.ReportTitleBand3 = New StiReportTitleBand()
        Me.ReportTitleBand3.Name = "ReportTitleBand3"
        Me.ReportTitleBand3.ClientRectangle = New RectangleD(0.0R, 0.4R, 18.94R, 0.63R)
        Me.NonSettledTitle = NewText("NonSettledTitle", 0.06R, 0.03R, 2.93R, 0.56R)
        AddHandler Me.NonSettledTitle.GetValue, AddressOf Me.NonSettledTitle__GetValue
        Me.HeaderBand8 = New StiHeaderBand()
        Me.HeaderBand8.Name = "HeaderBand8"
        Me.HeaderBand8.ClientRectangle = New RectangleD(0.0R, 1.83R, 18.94R, 0.73R)
        Me.HeaderBand8.PrintIfEmpty = True
        Me.NSYS = NewText("NSYS", 0.0R, 0.0R, 2.11R, 0.7R)
        AddHandler Me.NSYS.GetValue, AddressOf Me.NSYS__GetValue
        Me.NTN = NewText("NTN", 2.19R, 0.0R, 3.32R, 0.7R)
        AddHandler Me.NTN.GetValue, AddressOf Me.NTN__GetValue
        Me.NP = NewText("NP", 5.51R, 0.0R, 2.38R, 0.7R)
        AddHandler Me.NP.GetValue, AddressOf Me.NP__GetValue
        Me.NBuy = NewText("NBuy", 7.89R, 0.0R, 1.65R, 0.7R)
        AddHandler Me.NBuy.GetValue, AddressOf Me.NBuy__GetValue
        Me.NSell = NewText("NSell", 9.54R, 0.0R, 1.81R, 0.7R)
        AddHandler Me.NSell.GetValue, AddressOf Me.NSell__GetValue
        Me.NINT = NewText("NINT", 15.27R, 0.0R, 1.66R, 0.7R)
        AddHandler Me.NINT.GetValue, AddressOf Me.NINT__GetValue
        Me.Npandl = NewText("Npandl", 16.93R, 0.0R, 2.0R, 0.7R)
        AddHandler Me.Npandl.GetValue, AddressOf Me.Npandl__GetValue
        Me.NPrice = NewText("NPrice", 11.35R, 0.0R, 1.87R, 0.7R)
        AddHandler Me.NPrice.GetValue, AddressOf Me.NPrice__GetValue
        Me.NNPrice = NewText("NNPrice", 13.22R, 0.0R, 2.05R, 0.7R)
        AddHandler Me.NNPrice.GetValue, AddressOf Me.NNPrice__GetValue
        Me.DataN = New StiDataBand()
        Me.DataN.Name = "DataN"
        Me.DataN.ClientRectangle = New RectangleD(0.0R, 3.36R, 18.94R, 0.76R)
        Me.DataN.BusinessObjectGuid = "8e351451a2ce44008cf66d2da24bd07a"
        Me.DataPassAccountStatementNonSettled_SystemDate = NewText("DataPassAccountStatementNonSettled_SystemDate", 0.0R, 0.0R, 2.11R, 0.76R)
        Me.DataPassAccountStatementNonSettled_SystemDate.TextFormat = New StiDateFormatService("d", " ")
        AddHandler Me.DataPassAccountStatementNonSettled_SystemDate.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_SystemDate__GetValue
        Me.DataPassAccountStatementNonSettled_TransactionNumber = NewText("DataPassAccountStatementNonSettled_TransactionNumber", 2.19R, 0.0R, 3.32R, 0.76R)
        AddHandler Me.DataPassAccountStatementNonSettled_TransactionNumber.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_TransactionNumber__GetValue
        Me.DataPassAccountStatementNonSettled_Transaction_Product = NewText("DataPassAccountStatementNonSettled_Transaction_Product", 5.51R, 0.0R, 2.38R, 0.76R)
        AddHandler Me.DataPassAccountStatementNonSettled_Transaction_Product.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_Transaction_Product__GetValue
        Me.DataPassAccountStatementNonSettled_Buy = NewText("DataPassAccountStatementNonSettled_Buy", 7.89R, 0.0R, 1.65R, 0.76R)
        Me.DataPassAccountStatementNonSettled_Buy.TextFormat = New StiCustomFormatService("0.0")
        AddHandler Me.DataPassAccountStatementNonSettled_Buy.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_Buy__GetValue
        Me.DataPassAccountStatementNonSettled_Sell = NewText("DataPassAccountStatementNonSettled_Sell", 9.54R, 0.0R, 1.81R, 0.76R)
        InitializeComponent2()
    End Sub

    ''' <summary>
    ''' Creates a StiText with the given name and a RectangleD of x, y, width and height; callers
    ''' set any TextFormat and add the GetValue handler afterwards.
    ''' </summary>
    Private Shared Function NewText(ByVal name As String, ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double) As StiText
        Dim text As New StiText()
        text.Name = name
        text.ClientRectangle = New RectangleD(x, y, width, height)
        Return text
    End Function

End Class
