' Defines a Stimulsoft report with two trade tables, settled and non-settled, each with a totals
' footer, along with page-number texts and caption/value components for a balance and margin
' summary. Header captions come from handlers that return fixed strings, and row cells format
' fields of Data.PassAccountStatementSettled or Data.PassAccountStatementNonSettled. Each table's
' total follows a cycle on its data band: BeginRender resets the Text4_Sum or Text5_Sum aggregate,
' Rendering feeds it one row value, and EndRender installs a delegate that formats the final
' total. Page-number texts use the same deferred pattern and are resolved only when the whole
' report has finished rendering.
Partial Public Class PassAccountStatementMrt
    Inherits Global.Stimulsoft.Report.StiReport

    ''' <summary>
    ''' Cell components of the non-settled table; the handlers below that read
    ''' Data.PassAccountStatementNonSettled fill their text.
    ''' </summary>
    Public DataPassAccountStatementNonSettled_Price As Global.Stimulsoft.Report.Components.StiText
    Public DataPassAccountStatementNonSettled_NowPrice As Global.Stimulsoft.Report.Components.StiText
    Public DataPassAccountStatementNonSettled_Interest As Global.Stimulsoft.Report.Components.StiText
    Public DataPassAccountStatementNonSettled_pandl As Global.Stimulsoft.Report.Components.StiText
    ''' <summary>
    ''' Tx_sum holds the non-settled total caption and Text5 its deferred sum value; both are set by
    ''' the handlers near the end of the class.
    ''' </summary>
    Public FooterBand1 As Global.Stimulsoft.Report.Components.StiFooterBand
    Public Tx_sum As Global.Stimulsoft.Report.Components.StiText
    Public Text5 As Global.Stimulsoft.Report.Components.StiText

    Public DataBand1 As Global.Stimulsoft.Report.Components.StiDataBand
    Public Panel1 As Global.Stimulsoft.Report.Components.StiPanel
    Public FooterBand5 As Global.Stimulsoft.Report.Components.StiFooterBand
    ''' <summary>
    ''' Caption/value pairs for the balance summary: each "Tx" component holds a label and its
    ''' matching "Value" component holds the figure, and Text36 titles the block.
    ''' </summary>
    Public preBalanceTx As Global.Stimulsoft.Report.Components.StiText
    Public PandLTx As Global.Stimulsoft.Report.Components.StiText
    Public depositTx As Global.Stimulsoft.Report.Components.StiText
    Public adjustTx As Global.Stimulsoft.Report.Components.StiText
    Public interestTx As Global.Stimulsoft.Report.Components.StiText
    Public commissionTx As Global.Stimulsoft.Report.Components.StiText
    Public preBalanceValue As Global.Stimulsoft.Report.Components.StiText
    Public PandLValue As Global.Stimulsoft.Report.Components.StiText
    Public depositValue As Global.Stimulsoft.Report.Components.StiText
    Public adjustValue As Global.Stimulsoft.Report.Components.StiText
    Public interestValue As Global.Stimulsoft.Report.Components.StiText
    Public commissionValue As Global.Stimulsoft.Report.Components.StiText
    Public ValidMarginTx As Global.Stimulsoft.Report.Components.StiText
    Public MarginRequiredTx As Global.Stimulsoft.Report.Components.StiText
    Public BalanceTx As Global.Stimulsoft.Report.Components.StiText
    Public floatingTx As Global.Stimulsoft.Report.Components.StiText
    Public EquityTx As Global.Stimulsoft.Report.Components.StiText
    Public ValidMarginValue As Global.Stimulsoft.Report.Components.StiText
    Public MarginRequiredValue As Global.Stimulsoft.Report.Components.StiText
    Public BalanceValue As Global.Stimulsoft.Report.Components.StiText
    Public floatingValue As Global.Stimulsoft.Report.Components.StiText
    Public EquityValue As Global.Stimulsoft.Report.Components.StiText
    Public Text36 As Global.Stimulsoft.Report.Components.StiText

    ''' <summary>
    ''' Page watermark, printer settings and row style; none of these are changed by the handlers in
    ''' this class.
    ''' </summary>
    Public subReport_2_Watermark As Global.Stimulsoft.Report.Components.StiWatermark
    Public PassAccountStatementMrt_PrinterSettings As Global.Stimulsoft.Report.Print.StiPrinterSettings
    Public StyleDataSStyle As Global.Stimulsoft.Report.StiStyle

    ''' <summary>
    ''' The component fields above have no initializers, so they stay Nothing unless
    ''' InitializeComponent assigns them before any handler runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Puts a "#%#" deferred expression on the component, and StoreToPrinted keeps it on the
    ''' printed copies so the text can be replaced once the total page count is known.
    ''' </summary>
    Public Sub Text3__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "#%#{PageNofM}"
        e.StoreToPrinted = True
    End Sub

    ''' <summary>
    ''' Runs after rendering ends, when PageNofM can include the final page total; it is installed
    ''' by the report-level EndRender handler.
    ''' </summary>
    Public Function Text3_GetValue_End(sender As Stimulsoft.Report.Components.StiComponent) As String
        Return ToString(sender, PageNofM, True)
    End Function

    ''' <summary>
    ''' Same deferred page-number pattern as Text3, for a second component.
    ''' </summary>
    Public Sub Text1__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "#%#{PageNofM}"
        e.StoreToPrinted = True
    End Sub

    Public Function Text1_GetValue_End(sender As Stimulsoft.Report.Components.StiComponent) As String
        Return ToString(sender, PageNofM, True)
    End Function

    ''' <summary>
    ''' Title and label captions are fixed strings with no data access, so they come out the same on
    ''' every page.
    ''' </summary>
    Public Sub ReportTitle__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "过去结算单"
    End Sub

    Public Sub AgentName__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "当前操作用户："
    End Sub

    Public Sub NowTime__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Uses Today, so the printed date is the day the report is rendered, not a date taken from
        ' the data.
        e.Value = ToString(sender, Today, True)
    End Sub

    Public Sub FromDate__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "时间"
    End Sub

    Public Sub ToDate__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "至"
    End Sub

    Public Sub SettledTitle__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "已平仓合约"
    End Sub

    ''' <summary>
    ''' Passes the literal string "sysdatatmie" rather than a data field through CheckExcelValue and
    ''' then the component's own TextFormat, so the header text depends on that format setting.
    ''' </summary>
    Public Sub SSYSDT__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = SSYSDT.TextFormat.Format(CheckExcelValue(sender, "sysdatatmie"))
    End Sub

    ''' <summary>
    ''' Column headers of the settled table are literal English strings.
    ''' </summary>
    Public Sub STN__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "TransactionNumber"
    End Sub

    Public Sub SP__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Product"
    End Sub

    Public Sub SBuy__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Buy"
    End Sub

    Public Sub SSell__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Sell"
    End Sub

    Public Sub PandL__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "PandL"
    End Sub

    Public Sub Sprice__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Price"
    End Sub

    Public Sub Commission__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Commission"
    End Sub

    ''' <summary>
    ''' Date display rules come from this component's TextFormat, applied after CheckExcelValue, not
    ''' from a pattern written in this handler.
    ''' </summary>
    Public Sub DataPassAccountStatementSettled_SystemDate__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = DataPassAccountStatementSettled_SystemDate.TextFormat.Format(CheckExcelValue(sender, Data.PassAccountStatementSettled.SystemDate))
    End Sub

    Public Sub DataPassAccountStatementSettled_TransactionNumber__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementSettled.TransactionNumber, True)
    End Sub

    Public Sub DataPassAccountStatementSettled_Transaction_Product__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementSettled.Transaction_Product, True)
    End Sub

    ''' <summary>
    ''' Buy and Sell are shown with exactly one decimal, for example 3 becomes "3.0" and 1.26
    ''' becomes "1.3"; String.Format uses the current culture, so the decimal separator can differ
    ''' between machines.
    ''' </summary>
    Public Sub DataPassAccountStatementSettled_Buy__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementSettled.Buy)
    End Sub

    Public Sub DataPassAccountStatementSettled_Sell__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementSettled.Sell)
    End Sub

    ''' <summary>
    ''' Price has no fixed pattern here, unlike Buy and Sell, so its digits depend on the value and
    ''' on ToString's handling.
    ''' </summary>
    Public Sub DataPassAccountStatementSettled_Price__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementSettled.Price, True)
    End Sub

    ''' <summary>
    ''' Profit/loss and commission use two decimals with no group separator, for example 1234.5
    ''' becomes "1234.50".
    ''' </summary>
    Public Sub DataPassAccountStatementSettled_SettledPositionPandL__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementSettled.SettledPositionPandL)
    End Sub

    Public Sub DataPassAccountStatementSettled_Commission__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementSettled.Commission)
    End Sub

    Public Sub tx_sum1__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "总计："
    End Sub

    ''' <summary>
    ''' The placeholder text stays on the printed total until DataS__EndRender swaps in
    ''' Text4_GetValue_End.
    ''' </summary>
    Public Sub Text4__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "#%#{Sum(DataS,Data.PassAccountStatementSettled.SettledPositionPandL)}"
        e.StoreToPrinted = True
    End Sub

    ''' <summary>
    ''' Converts the aggregate's result with ChangeType to Decimal before formatting, so numeric
    ''' results of any type print the same way. If the rows fed in were 12.5 and -3.25, the total
    ''' 9.25 prints as "9.25".
    ''' </summary>
    Public Function Text4_GetValue_End(sender As Stimulsoft.Report.Components.StiComponent) As String
        Return String.Format("{0:0.00}", CDec(ChangeType(Text4_Sum.GetValue(), GetType(Decimal), True)))
    End Function

    ''' <summary>
    ''' Captions of the non-settled table, which mirrors the settled one but adds NowPrice and
    ''' Interest columns.
    ''' </summary>
    Public Sub NonSettledTitle__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "未平仓合约"
    End Sub

    Public Sub NSYS__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "sysdatatmie"
    End Sub

    Public Sub NTN__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "TransactionNumber"
    End Sub

    Public Sub NP__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Product"
    End Sub

    Public Sub NBuy__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Buy"
    End Sub

    Public Sub NSell__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Sell"
    End Sub

    Public Sub NINT__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Interest"
    End Sub

    Public Sub Npandl__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "pandl"
    End Sub

    Public Sub NPrice__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "Price"
    End Sub

    Public Sub NNPrice__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "NowPrice"
    End Sub

    ''' <summary>
    ''' Non-settled cells apply the same formatting rules as their settled counterparts above.
    ''' </summary>
    Public Sub DataPassAccountStatementNonSettled_SystemDate__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = DataPassAccountStatementNonSettled_SystemDate.TextFormat.Format(CheckExcelValue(sender, Data.PassAccountStatementNonSettled.SystemDate))
    End Sub

    Public Sub DataPassAccountStatementNonSettled_TransactionNumber__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.TransactionNumber, True)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Transaction_Product__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.Transaction_Product, True)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Buy__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementNonSettled.Buy)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Sell__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.0}", Data.PassAccountStatementNonSettled.Sell)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_Price__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.Price, True)
    End Sub

    ''' <summary>
    ''' NowPrice, like Price, is passed through ToString without a fixed numeric pattern.
    ''' </summary>
    Public Sub DataPassAccountStatementNonSettled_NowPrice__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ToString(sender, Data.PassAccountStatementNonSettled.NowPrice, True)
    End Sub

    ''' <summary>
    ''' Interest and pandl use two decimals, matching the settled P&amp;L column.
    ''' </summary>
    Public Sub DataPassAccountStatementNonSettled_Interest__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementNonSettled.Interest)
    End Sub

    Public Sub DataPassAccountStatementNonSettled_pandl__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = String.Format("{0:0.00}", Data.PassAccountStatementNonSettled.pandl)
    End Sub

    Public Sub Tx_sum__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "总计："
    End Sub

    ''' <summary>
    ''' Deferred total for the non-settled table; DataN__EndRender replaces it with
    ''' Text5_GetValue_End.
    ''' </summary>
    Public Sub Text5__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "#%#{Sum(Data.PassAccountStatementNonSettled.pandl)}"
        e.StoreToPrinted = True
    End Sub

    ''' <summary>
    ''' Same Decimal conversion and two-decimal formatting as Text4_GetValue_End, applied to the
    ''' non-settled aggregate.
    ''' </summary>
    Public Function Text5_GetValue_End(sender As Stimulsoft.Report.Components.StiComponent) As String
        Return String.Format("{0:0.00}", CDec(ChangeType(Text5_Sum.GetValue(), GetType(Decimal), True)))
    End Function

    ''' <summary>
    ''' Caption that titles the balance summary block.
    ''' </summary>
    Public Sub Text36__GetValue(sender As Object, e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = "户口结余"
    End Sub

    ''' <summary>
    ''' Resets the aggregate and clears the text each time the settled band starts, so a repeated
    ''' rendering does not carry over an earlier total.
    ''' </summary>
    Public Sub DataS__BeginRender(sender As System.Object, e As System.EventArgs)
        Text4_Sum.Init()
        Text4.TextValue = ""
    End Sub

    ''' <summary>
    ''' Runs after every settled row has passed through DataS__Rendering, so the delegate reads a
    ''' finished total.
    ''' </summary>
    Public Sub DataS__EndRender(sender As System.Object, e As System.EventArgs)
        Text4.SetText(New Stimulsoft.Report.Components.StiGetValue(AddressOf Text4_GetValue_End))
    End Sub

    ''' <summary>
    ''' Resets the non-settled aggregate and text each time that band starts rendering.
    ''' </summary>
    Public Sub DataN__BeginRender(sender As System.Object, e As System.EventArgs)
        Text5_Sum.Init()
        Text5.TextValue = ""
    End Sub

    ''' <summary>
    ''' Installs the final-value delegate for the non-settled total once all of its rows have been
    ''' fed in.
    ''' </summary>
    Public Sub DataN__EndRender(sender As System.Object, e As System.EventArgs)
        Text5.SetText(New Stimulsoft.Report.Components.StiGetValue(AddressOf Text5_GetValue_End))
    End Sub

    ''' <summary>
    ''' Feeds one settled row's SettledPositionPandL into the aggregate; the footer total includes
    ''' only rows that pass through this handler.
    ''' </summary>
    Public Sub DataS__Rendering(sender As System.Object, e As System.EventArgs)
        Text4_Sum.CalcItem(Data.PassAccountStatementSettled.SettledPositionPandL)
    End Sub

    ''' <summary>
    ''' Feeds one non-settled row's pandl into the Text5 aggregate.
    ''' </summary>
    Public Sub DataN__Rendering(sender As System.Object, e As System.EventArgs)
        Text5_Sum.CalcItem(Data.PassAccountStatementNonSettled.pandl)
    End Sub

    ''' <summary>
    ''' Report-level EndRender: both page-number texts are resolved only here, after the last page
    ''' exists, so the "of M" part is final.
    ''' </summary>
    Public Sub PassAccountStatementMrtWordsToEnd__EndRender(sender As System.Object, e As System.EventArgs)

        Text3.SetText(New Stimulsoft.Report.Components.StiGetValue(AddressOf Text3_GetValue_End))

        Text1.SetText(New Stimulsoft.Report.Components.StiGetValue(AddressOf Text1_GetValue_End))

    End Sub

End Class
