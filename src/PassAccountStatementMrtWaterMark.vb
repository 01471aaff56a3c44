' Defines a Stimulsoft report that prints an account statement over three pages. Page1 holds the
' title band and two sub-reports. One sub-report page lists settled transactions; the other lists
' non-settled transactions and is followed by a balance panel. Each text component gets its
' content from a matching __GetValue handler: captions return fixed strings, and data cells read
' the current row from Data and format it. Page numbers and the two profit-and-loss totals are not
' known when their cells are first laid out. Those handlers therefore store a placeholder with
' StoreToPrinted, and later EndRender handlers swap in a delegate that builds the final text.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Print

Partial Public Class PassAccountStatementMrtWaterMark
    Inherits StiReport

    ''' <summary>
    ''' Main page components: the page footer with two page-number cells, the title band with
    ''' caption and date cells, and DataBand3 hosting the two sub-reports.
    ''' </summary>
    Public Page1 As StiPage
    Public PageFooterBand1 As StiPageFooterBand
    Public Text3 As StiText
    Public Text1 As StiText
    Public ReportTitleBand1 As StiReportTitleBand
    Public ReportTitle As StiText
    Public AgentName As StiText
    Public NowTime As StiText
    Public FromDate As StiText
    Public ToDate As StiText
    Public HorizontalLinePrimitive1 As StiHorizontalLinePrimitive
    Public DataBand3 As StiDataBand
    Public SubReport1 As StiSubReport
    Public SubReport2 As StiSubReport
    ''' <summary>
    ''' Each of the three pages has its own watermark object.
    ''' </summary>
    Public Page1_Watermark As StiWatermark
    Public subReport_1 As StiPage
    Public ReportTitleBand2 As StiReportTitleBand
    Public SettledTitle As StiText
    Public HeaderBand2 As StiHeaderBand
    Public SSYSDT As StiText
    Public STN As StiText
    Public SP As StiText
    Public SBuy As StiText
    Public SSell As StiText
    Public PandL As StiText
    Public Sprice As StiText
    Public Commission As StiText
    Public DataS As StiDataBand
    Public DataPassAccountStatementSettled_SystemDate As StiText
    Public DataPassAccountStatementSettled_TransactionNumber As StiText
    Public DataPassAccountStatementSettled_Transaction_Product As StiText
    Public DataPassAccountStatementSettled_Buy As StiText
    Public DataPassAccountStatementSettled_Sell As StiText
    Public DataPassAccountStatementSettled_Price As StiText
    Public DataPassAccountStatementSettled_SettledPositionPandL As StiText
    Public DataPassAccountStatementSettled_Commission As StiText
    Public FooterBand4 As StiFooterBand
    Public tx_sum1 As StiText
    Public Text4 As StiText
    ''' <summary>
    ''' Running sum for the settled total. DataS__BeginRender resets it, DataS__Rendering feeds it
    ''' one SettledPositionPandL per row, and Text4_GetValue_End reads it.
    ''' </summary>
    Public Text4_Sum As StiSumDecimalFunctionService
    Public subReport_1_Watermark As StiWatermark
    Public subReport_2 As StiPage
    Public ReportTitleBand3 As StiReportTitleBand
    Public NonSettledTitle As StiText
    Public HeaderBand8 As StiHeaderBand
    Public NSYS As StiText
    Public NTN As StiText
    Public NP As StiText
    Public NBuy As StiText
    Public NSell As StiText
    Public NINT As StiText
    Public Npandl As StiText
    Public NPrice As StiText
    Public NNPrice As StiText
    Public DataN As StiDataBand
    Public DataPassAccountStatementNonSettled_SystemDate As StiText
    Public DataPassAccountStatementNonSettled_TransactionNumber As StiText
    Public DataPassAccountStatementNonSettled_Transaction_Product As StiText
    Public DataPassAccountStatementNonSettled_Buy As StiText
    Public DataPassAccountStatementNonSettled_Sell As StiText
    Public DataPassAccountStatementNonSettled_Price As StiText
    Public DataPassAccountStatementNonSettled_NowPrice As StiText
    Public DataPassAccountStatementNonSettled_Interest As StiText
    Public DataPassAccountStatementNonSettled_pandl As StiText
    Public FooterBand1 As StiFooterBand
    Public Tx_sum As StiText
    Public Text5 As StiText
    ''' <summary>
    ''' Running sum for the non-settled total, driven the same way by the DataN band events and read
    ''' by Text5_GetValue_End.
    ''' </summary>
    Public Text5_Sum As StiSumDecimalFunctionService
    Public DataBand1 As StiDataBand
    Public Panel1 As StiPanel
    Public FooterBand5 As StiFooterBand
    Public preBalanceTx As StiText
    Public PandLTx As StiText
    Public depositTx As StiText
    Public adjustTx As StiText
    Public interestTx As StiText
    Public commissionTx As StiText
    Public preBalanceValue As StiText
    Public PandLValue As StiText
    Public depositValue As StiText
    Public adjustValue As StiText
    Public interestValue As StiText
    Public commissionValue As StiText
    Public ValidMarginTx As StiText
    Public MarginRequiredTx As StiText
    Public BalanceTx As StiText
    Public floatingTx As StiText
    Public EquityTx As StiText
    Public ValidMarginValue As StiText
    Public MarginRequiredValue As StiText
    Public BalanceValue As StiText
    Public floatingValue As StiText
    Public EquityValue As StiText
    Public Text36 As StiText
    Public subReport_2_Watermark As StiWatermark

    Public PassAccountStatementMrtWaterMark_PrinterSettings As StiPrinterSettings

    Public StyleDataSStyle As StiStyle

    ''' <summary>
    ''' Business object whose PassAccountStatementSettled and PassAccountStatementNonSettled members
    ''' give the row being printed while DataS and DataN iterate. Each data cell handler reads one
    ''' field from it.
    ''' </summary>
    Public Data As DataBusinessObject


    ''' <summary>
    ''' Every component field starts as Nothing, and the handlers below dereference them (for
    ''' example Text4_Sum and SSYSDT.TextFormat). They must therefore be assigned before any handler
    ''' runs; the constructor's only step is InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Emits a deferred expression instead of a value, because the total page count is unknown
    ''' while pages are still being produced. StoreToPrinted keeps the placeholder with the printed
    ''' cell so it can be resolved after rendering.
    ''' </summary>
    Public Sub Text3__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "#%#{PageNofM}"
        e.StoreToPrinted = true
    End Sub

    ''' <summary>
    ''' Final page-number text, called only through the delegate installed at the end of rendering.
    ''' At that point PageNofM can report both the current page and the total, such as page 2 of 5.
    ''' </summary>
    Public Function Text3_GetValue_End(ByVal sender As StiComponent) As String
        Return ToString(sender, PageNofM, True)
    End Function

    ''' <summary>
    ''' Second page-number cell, handled identically to Text3 and finalized by the same
    ''' end-of-report handler.
    ''' </summary>
    Public Sub Text1__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "#%#{PageNofM}"
        e.StoreToPrinted = true
    End Sub

    Public Function Text1_GetValue_End(ByVal sender As StiComponent) As String
        Return ToString(sender, PageNofM, True)
    End Function

    Public Sub ReportTitle__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "过去结算单"
    End Sub

    Public Sub AgentName__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "当前操作用户："
    End Sub

    Public Sub NowTime__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Today carries only the date, with the time at midnight. ToString with the sender applies
        ' the component's own formatting.
        e.Value = ToString(sender, Today, True)
    End Sub

    Public Sub FromDate__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "时间"
    End Sub

    Public Sub ToDate__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "至"
    End Sub

    Public Sub SettledTitle__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "已平仓合约"
    End Sub

    Public Sub SSYSDT__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Unlike NSYS on the non-settled page, this header passes its literal caption through
        ' CheckExcelValue and its TextFormat. A format set on SSYSDT therefore also shapes this
        ' caption.
        e.Value = SSYSDT.TextFormat.Format(CheckExcelValue(sender, "sysdatatmie"))
    End Sub

    Public Sub STN__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "TransactionNumber"
    End Sub

    Public Sub SP__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Product"
    End Sub

    Public Sub SBuy__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Buy"
    End Sub

    Public Sub SSell__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Sell"
    End Sub

    Public Sub PandL__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "PandL"
    End Sub

    Public Sub Sprice__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Price"
    End Sub

    Public Sub Commission__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Commission"
    End Sub

    Public Sub DataPassAccountStatementSettled_SystemDate__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The date is not formatted here: it passes through CheckExcelValue and the cell's own
        ' TextFormat, so the component's format setting decides how it looks.
        e.Value = DataPassAccountStatementSettled_SystemDate.TextFormat.Format(CheckExcelValue(sender, Data.PassAccountStatementSettled.SystemDate))
    End Sub

    Public Sub DataPassAccountStatementSettled_TransactionNumber__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementSettled.TransactionNumber, True)
    End Sub

    Public Sub DataPassAccountStatementSettled_Transaction_Product__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementSettled.Transaction_Product, True)
    End Sub

    Public Sub DataPassAccountStatementSettled_Buy__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The pattern keeps exactly one decimal place, so a Buy of 3 prints "3.0". The decimal
        ' separator follows the current culture because String.Format is called without a
        ' provider.
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementSettled.Buy)
    End Sub

    Public Sub DataPassAccountStatementSettled_Sell__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementSettled.Sell)
    End Sub

    Public Sub DataPassAccountStatementSettled_Price__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Price goes through ToString with the sender rather than a fixed pattern, so its decimal
        ' places are not forced here.
        e.Value = ToString(sender, Data.PassAccountStatementSettled.Price, True)
    End Sub

    Public Sub DataPassAccountStatementSettled_SettledPositionPandL__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Two decimal places with no group separators, because the pattern has no comma: 1234.5
        ' prints "1234.50".
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementSettled.SettledPositionPandL)
    End Sub

    Public Sub DataPassAccountStatementSettled_Commission__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementSettled.Commission)
    End Sub

    Public Sub tx_sum1__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "总计："
    End Sub

    Public Sub Text4__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Same deferred pattern as the page numbers. The expression is only a stored placeholder;
        ' the number comes from Text4_Sum through Text4_GetValue_End once DataS has finished.
        e.Value = "#%#{Sum(DataS,Data.PassAccountStatementSettled.SettledPositionPandL)}"
        e.StoreToPrinted = true
    End Sub

    Public Function Text4_GetValue_End(ByVal sender As StiComponent) As String
        ' Converts the accumulated aggregate to Decimal before applying the two-decimal pattern.
        ' For settled rows of 12.5 and -3.25, the sum is 9.25 and prints "9.25".
        Return String.Format("{0:0.00}", CDec(StiReport.ChangeType(Text4_Sum.GetValue(), GetType(Decimal), True)))
    End Function

    Public Sub NonSettledTitle__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "未平仓合约"
    End Sub

    Public Sub NSYS__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Assigned directly as plain text, unlike the settled header SSYSDT, which runs the same
        ' literal through its TextFormat.
        e.Value = "sysdatatmie"
    End Sub

    Public Sub NTN__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "TransactionNumber"
    End Sub

    Public Sub NP__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Product"
    End Sub

    Public Sub NBuy__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Buy"
    End Sub

    Public Sub NSell__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Sell"
    End Sub

    Public Sub NINT__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Interest"
    End Sub

    Public Sub Npandl__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "pandl"
    End Sub

    Public Sub NPrice__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Price"
    End Sub

    Public Sub NNPrice__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "NowPrice"
    End Sub

    Public Sub DataPassAccountStatementNonSettled_SystemDate__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Same path as the settled date: CheckExcelValue followed by this cell's own TextFormat.
        e.Value = DataPassAccountStatementNonSettled_SystemDate.TextFormat.Format(CheckExcelValue(sender, Data.PassAccountStatementNonSettled.SystemDate))
    End Sub

    Public Sub DataPassAccountStatementNonSettled_TransactionNumber__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.TransactionNumber, True)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Transaction_Product__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.Transaction_Product, True)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Buy__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Buy and Sell on this page use the same one-decimal pattern as the settled page.
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementNonSettled.Buy)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Sell__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementNonSettled.Sell)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Price__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.Price, True)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_NowPrice__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' NowPrice, like Price, goes through ToString with the sender. Only Interest and pandl are
        ' forced to two decimals.
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.NowPrice, True)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Interest__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Two decimal places, so an Interest of 0.5 prints "0.50".
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementNonSettled.Interest)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_pandl__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementNonSettled.pandl)
    End Sub

    Public Sub Tx_sum__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "总计："
    End Sub

    Public Sub Text5__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Deferred placeholder for the non-settled total, resolved by Text5_GetValue_End after
        ' DataN ends.
        e.Value = "#%#{Sum(DataN,Data.PassAccountStatementNonSettled.pandl)}"
        e.StoreToPrinted = true
    End Sub

    Public Function Text5_GetValue_End(ByVal sender As StiComponent) As String
        ' Same conversion and two-decimal formatting as Text4_GetValue_End, here applied to the
        ' sum of pandl over the DataN rows.
        Return String.Format("{0:0.00}", CDec(StiReport.ChangeType(Text5_Sum.GetValue(), GetType(Decimal), True)))
    End Function

    Public Sub Text36__GetValue(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "户口结余"
    End Sub

    ''' <summary>
    ''' Runs before the first settled row. Resetting the sum makes each pass over the band start
    ''' fresh instead of adding onto an earlier total. Clearing TextValue removes text left from a
    ''' previous pass.
    ''' </summary>
    Public Sub DataS__BeginRender(ByVal sender As Object, ByVal e As EventArgs)
        Text4_Sum.Init()
        Text4.TextValue = ""
    End Sub

    Public Sub DataS__EndRender(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs after the last settled row. Binding the delegate only now means the stored cell is
        ' given the completed sum, not a partial one.
        Text4.SetText(New StiGetValue(AddressOf Text4_GetValue_End))
    End Sub

    Public Sub DataN__BeginRender(ByVal sender As Object, ByVal e As EventArgs)
        ' Same reset for the non-settled band. Without it, a repeated rendering of DataN would
        ' accumulate onto the earlier pandl total.
        Text5_Sum.Init()
        Text5.TextValue = ""
    End Sub

    Public Sub DataN__EndRender(ByVal sender As Object, ByVal e As EventArgs)
        ' Installs the final formatter for the non-settled total once all DataN rows have been
        ' added.
        Text5.SetText(New StiGetValue(AddressOf Text5_GetValue_End))
    End Sub

    Public Sub DataS__Rendering(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs once per settled row and adds that row's value. The required order is BeginRender,
        ' then Rendering for each row, then EndRender; calling CalcItem before Init would count
        ' against stale state.
        Text4_Sum.CalcItem(Data.PassAccountStatementSettled.SettledPositionPandL)
    End Sub

    Public Sub DataN__Rendering(ByVal sender As Object, ByVal e As EventArgs)
        ' Per-row accumulation of pandl for the non-settled total, in the same Begin, per-row, End
        ' order.
        Text5_Sum.CalcItem(Data.PassAccountStatementNonSettled.pandl)
    End Sub

    ''' <summary>
    ''' Runs when the whole report has finished, which is the first point at which the total page
    ''' count is known. Both page-number cells then receive their final-text delegates.
    ''' </summary>
    Public Sub PassAccountStatementMrtWaterMarkWordsToEnd__EndRender(ByVal sender As Object, ByVal e As EventArgs)
        Text3.SetText(New StiGetValue(AddressOf Text3_GetValue_End))
        Text1.SetText(New StiGetValue(AddressOf Text1_GetValue_End))
    End Sub

End Class
