' Fills the text of a Stimulsoft account-statement report by hooking each report component's
' GetValue event to a handler that writes e.Value. The constructor stores the AccountStatusRecord
' and attaches the handlers once. The report engine then calls them while it renders, so nothing
' is computed until a component is drawn. Caption handlers take their text from
' FXClientUDLL.SF.LW, and summary-value handlers format figures read from the stored record. The
' buy/sell column handlers format data-source lots with one or two decimals, depending on the
' client lots multiplier, and several handlers serve more than one component.
Imports FXClientUDLL
''' <summary>
''' Adds header, caption, summary and column bindings on top of PassAccountStatementMrtWaterMark,
''' whose components are reached through Me in the constructor.
''' </summary>
Public Class PassAccountStatementMrtWaterMarkWithHead
    Inherits PassAccountStatementMrtWaterMark
    ''' <summary>
    ''' Read only by the *ValueHead handlers, at render time; it is assigned once in the constructor
    ''' and never reassigned here.
    ''' </summary>
    Dim ASR As AccountStatusRecord
    Public Sub New(ByVal ASR As AccountStatusRecord)
        ' Stored before any handler is attached. The value handlers use it without a null check,
        ' so passing Nothing only fails later, when the first summary value is drawn.
        Me.ASR = ASR


        ' The implicit base constructor has already run at this point. Any component that is still
        ' Nothing makes its AddHandler throw a NullReferenceException, and the constructor then
        ' stops part-way.
        AddHandler Me.SettledTitle.GetValue, AddressOf Me.SettledTitleHead
        AddHandler Me.NonSettledTitle.GetValue, AddressOf Me.NonSettledTitleHead
        AddHandler Me.SSYSDT.GetValue, AddressOf Me.SSYSDTHead
        AddHandler Me.STN.GetValue, AddressOf Me.STNHead
        ' buyHead and sellHead serve both the settled captions (SBuy, SSell) and the non-settled
        ' ones (NBuy, NSell), so changing either handler changes both sections.
        AddHandler Me.SBuy.GetValue, AddressOf Me.buyHead
        AddHandler Me.SSell.GetValue, AddressOf Me.sellHead

        ' PandL and Commission use handlers that return the same captions as PandLTxHead and
        ' commissionTxHead.
        AddHandler Me.PandL.GetValue, AddressOf Me.PandlHead
        AddHandler Me.Commission.GetValue, AddressOf Me.SCHead

        AddHandler Me.Sprice.GetValue, AddressOf Me.SpriceHead
        AddHandler Me.SP.GetValue, AddressOf Me.SPHead

        ' The non-settled captions reuse the same LW lookups as the settled ones, through separate
        ' handler methods.
        AddHandler Me.NSYS.GetValue, AddressOf Me.NSYSDTHead
        AddHandler Me.NTN.GetValue, AddressOf Me.NTNHead
        AddHandler Me.NP.GetValue, AddressOf Me.NPHead

        AddHandler Me.NBuy.GetValue, AddressOf Me.buyHead
        AddHandler Me.NSell.GetValue, AddressOf Me.sellHead

        AddHandler Me.NINT.GetValue, AddressOf Me.NINTHead
        AddHandler Me.Npandl.GetValue, AddressOf Me.NPandLHead
        AddHandler Me.NPrice.GetValue, AddressOf Me.NPpriceHead
        AddHandler Me.NNPrice.GetValue, AddressOf Me.NNPriceHead
        '----------------------------------------------------------
        AddHandler Me.preBalanceTx.GetValue, AddressOf Me.preBalanceTxHead
        ' This group gives the captions of the summary block, and the Value group below gives
        ' their figures; each caption pairs with the value handler of the same stem, e.g.
        ' depositTx with depositValue.
        AddHandler Me.PandLTx.GetValue, AddressOf Me.PandLTxHead
        AddHandler Me.depositTx.GetValue, AddressOf Me.depositTxHead
        AddHandler Me.adjustTx.GetValue, AddressOf Me.adjustTxHead
        AddHandler Me.interestTx.GetValue, AddressOf Me.interestTxHead
        AddHandler Me.commissionTx.GetValue, AddressOf Me.commissionTxHead
        AddHandler Me.ValidMarginTx.GetValue, AddressOf Me.ValidMarginTxHead
        AddHandler Me.MarginRequiredTx.GetValue, AddressOf Me.MarginRequiredTxHead
        AddHandler Me.BalanceTx.GetValue, AddressOf Me.BalanceTxHead
        AddHandler Me.floatingTx.GetValue, AddressOf Me.floatingTxHead
        AddHandler Me.EquityTx.GetValue, AddressOf Me.EquityTxHead
        '----------------------------------------------------------
        AddHandler Me.preBalanceValue.GetValue, AddressOf Me.preBalanceValueHead
        ' Each of these formats one figure from ASR with "0.00" at the moment the component is
        ' drawn.
        AddHandler Me.PandLValue.GetValue, AddressOf Me.PandLValueHead
        AddHandler Me.depositValue.GetValue, AddressOf Me.depositValueHead
        AddHandler Me.adjustValue.GetValue, AddressOf Me.adjustValueHead
        AddHandler Me.interestValue.GetValue, AddressOf Me.interestValueHead
        AddHandler Me.commissionValue.GetValue, AddressOf Me.commissionValueHead
        AddHandler Me.ValidMarginValue.GetValue, AddressOf Me.ValidMarginValueHead
        AddHandler Me.MarginRequiredValue.GetValue, AddressOf Me.MarginRequiredValueHead
        AddHandler Me.BalanceValue.GetValue, AddressOf Me.BalanceValueHead
        AddHandler Me.floatingValue.GetValue, AddressOf Me.floatingValueHead
        AddHandler Me.EquityValue.GetValue, AddressOf Me.EquityValueHead
        '----------------------------------------------------------
        AddHandler Me.AgentName.GetValue, AddressOf Me.AgentNameHead
        ' Header fields: operator, server time, title and the date range.
        AddHandler Me.NowTime.GetValue, AddressOf Me.NowTimeHead
        AddHandler Me.ReportTitle.GetValue, AddressOf Me.ReportTitleHead
        AddHandler Me.FromDate.GetValue, AddressOf Me.FromDateHead
        AddHandler Me.ToDate.GetValue, AddressOf Me.ToDateHead
        '----------------------------------------------------------
        AddHandler Me.Tx_sum.GetValue, AddressOf Me.txTotal
        ' Tx_sum and tx_sum1 share txTotal, so both totals rows show the same fixed label.
        AddHandler Me.tx_sum1.GetValue, AddressOf Me.txTotal
        ' Text36 shows the account-balance caption from AccountBalanceTX.
        AddHandler Me.Text36.GetValue, AddressOf Me.AccountBalanceTX
        '----------------------------------------------------------
        AddHandler Me.DataPassAccountStatementSettled_Buy.GetValue, AddressOf Me.DataPassAccountStatementSettled_BuyTx
        AddHandler Me.DataPassAccountStatementSettled_Sell.GetValue, AddressOf Me.DataPassAccountStatementSettled_SellTx
        AddHandler Me.DataPassAccountStatementNonSettled_Buy.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_BuyTx
        AddHandler Me.DataPassAccountStatementNonSettled_Sell.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_SellTx
        ' Product columns in both sections pass through Helper.GetCurrencyDisplay before display.
        AddHandler Me.DataPassAccountStatementNonSettled_Transaction_Product.GetValue, AddressOf Me.DataPassAccountStatementNonSettled_Transaction_ProductTx

        AddHandler Me.DataPassAccountStatementSettled_Transaction_Product.GetValue, AddressOf Me.DataPassAccountStatementSettled_Transaction_ProductTx
    End Sub
    Public Sub DataPassAccountStatementNonSettled_Transaction_ProductTx(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Shows whatever Helper.GetCurrencyDisplay returns for the product column of the row being
        ' rendered.
        e.Value = Helper.GetCurrencyDisplay(Data.PassAccountStatementNonSettled.Transaction_Product)
    End Sub
    Public Sub DataPassAccountStatementSettled_Transaction_ProductTx(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = Helper.GetCurrencyDisplay(Data.PassAccountStatementSettled.Transaction_Product)
    End Sub
    '------------BUY-------------SELL------------------
    Public Sub DataPassAccountStatementNonSettled_BuyTx(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The multiplier is fetched on every call. Below 0.1, lots get two decimals; otherwise
        ' one. For example, a Buy of 2.347 shows "2.35" with a multiplier of 0.01 and "2.3" with a
        ' multiplier of 1.
        If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
            ' CDec cannot convert DBNull and would throw, so an empty cell is shown as an empty
            ' string instead.
            If Data.PassAccountStatementNonSettled.Buy IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementNonSettled.Buy).ToString("0.00")
            Else
                e.Value = ""
            End If
        Else
            If Data.PassAccountStatementNonSettled.Buy IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementNonSettled.Buy).ToString("0.0")
            Else
                e.Value = ""
            End If
        End If

    End Sub
    Public Sub DataPassAccountStatementNonSettled_SellTx(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Same multiplier rule and DBNull handling as the buy column, applied to Sell.
        If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
            If Data.PassAccountStatementNonSettled.Sell IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementNonSettled.Sell).ToString("0.00")
            Else
                e.Value = ""
            End If
        Else
            If Data.PassAccountStatementNonSettled.Sell IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementNonSettled.Sell).ToString("0.0")
            Else
                e.Value = ""
            End If
        End If

    End Sub
    Public Sub DataPassAccountStatementSettled_SellTx(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Settled sell lots follow the same two-decimal/one-decimal split as the non-settled
        ' columns.
        If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
            If Data.PassAccountStatementSettled.Sell IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementSettled.Sell).ToString("0.00")
            Else
                e.Value = ""
            End If
        Else
            If Data.PassAccountStatementSettled.Sell IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementSettled.Sell).ToString("0.0")
            Else
                e.Value = ""
            End If
        End If

    End Sub
    Public Sub DataPassAccountStatementSettled_BuyTx(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
            If Data.PassAccountStatementSettled.Buy IsNot DBNull.Value Then
                ' This branch converts through the column's string form, which CDec parses under
                ' the current culture, before formatting to two decimals.
                e.Value = CDec(Data.PassAccountStatementSettled.Buy.ToString).ToString("0.00")
            Else
                e.Value = ""
            End If
        Else
            If Data.PassAccountStatementSettled.Buy IsNot DBNull.Value Then
                e.Value = CDec(Data.PassAccountStatementSettled.Buy).ToString("0.0")
            Else
                e.Value = ""
            End If
        End If
    End Sub

    Public Sub AccountBalanceTX(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Caption for Text36; the figure itself is not produced here.
        e.Value = FXClientUDLL.SF.LW.AccountBalance(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub txTotal(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The fixed Chinese label meaning "Total:", shared by both totals rows.
        e.Value = "总共:"
    End Sub
    Public Sub NPandLHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Uses the same FloatingPandL caption as floatingTxHead.
        e.Value = FXClientUDLL.SF.LW.FloatingPandL(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub buyHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Shared by SBuy and NBuy.
        e.Value = FXClientUDLL.SF.LW.BuyIn(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub sellHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Shared by SSell and NSell.
        e.Value = FXClientUDLL.SF.LW.SellOut(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub ToDateHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Shows SC.userstatrdate behind the label 时间: ("Time:"); this handler is attached to the
        ' ToDate component.
        e.Value = "时间:" & CStr(SC.userstatrdate)
    End Sub
    Public Sub FromDateHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Shows SC.userenddate behind the label 至: ("to:"); this handler is attached to the
        ' FromDate component.
        e.Value = "至:" & CStr(SC.userenddate)
    End Sub
    Public Sub AgentNameHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Joins the LW user-id caption, a colon and the UserName of SC.myc. The CType throws
        ' InvalidCastException if SC.myc holds anything other than an
        ' FXClientUDLL.FXProcessLoginAndRC.
        e.Value = FXClientUDLL.SF.LW.User_id(FXClientUDLL.SF.LW.L) & ":" & CType(SC.myc, FXClientUDLL.FXProcessLoginAndRC).UserName
    End Sub
    Public Sub NowTimeHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Converted to text with CStr each time the header is drawn, so it reflects SC.ServerTime
        ' at render time.
        e.Value = CStr(SC.ServerTime)
    End Sub
    Public Sub ReportTitleHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The report title comes from the LW Statement caption.
        e.Value = FXClientUDLL.SF.LW.Statement(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub preBalanceValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' "0.00" rounds to two places and adds no group separator: 1234567.891 becomes
        ' "1234567.89", and -5 becomes "-5.00".
        e.Value = ASR.Prebalance.ToString("0.00")
    End Sub
    Public Sub PandLValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.PandL.ToString("0.00")
    End Sub
    Public Sub depositValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Deposit and CommissionValue are invoked as methods of ASR; their results get the same
        ' "0.00" format as the other figures.
        e.Value = ASR.Deposit().ToString("0.00")
    End Sub
    Public Sub adjustValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.NetAdjust.ToString("0.00")
    End Sub
    Public Sub interestValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.Interest.ToString("0.00")
    End Sub
    Public Sub commissionValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.CommissionValue().ToString("0.00")
    End Sub
    Public Sub ValidMarginValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' ValidMargin, Balance and Equity are called with True each time their component is drawn.
        e.Value = ASR.ValidMargin(True).ToString("0.00")
    End Sub
    Public Sub MarginRequiredValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.MarginRequired.ToString("0.00")
    End Sub
    Public Sub BalanceValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.Balance(True).ToString("0.00")
    End Sub
    Public Sub floatingValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.Floating.ToString("0.00")
    End Sub
    Public Sub EquityValueHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = ASR.Equity(True).ToString("0.00")
    End Sub
    Public Sub preBalanceTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Each caption handler passes FXClientUDLL.SF.LW.L to the matching LW member and shows the
        ' result unformatted.
        e.Value = FXClientUDLL.SF.LW.PreBalance(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub PandLTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.PandL(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub depositTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The deposit caption comes from the NetDeposit member.
        e.Value = FXClientUDLL.SF.LW.NetDeposit(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub adjustTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' The adjust caption comes from the Adjustment member, paired with ASR.NetAdjust in
        ' adjustValueHead.
        e.Value = FXClientUDLL.SF.LW.Adjustment(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub interestTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.Interest(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub commissionTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.Commission(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub ValidMarginTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.ValidMargin(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub MarginRequiredTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.MarginRequired(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub BalanceTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.Balance(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub floatingTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Same caption as NPandLHead, so the summary's floating row and the non-settled P&L column
        ' read alike.
        e.Value = FXClientUDLL.SF.LW.FloatingPandL(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub EquityTxHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.Equity(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SPHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Also returned by NPHead, so both sections share the product caption.
        e.Value = FXClientUDLL.SF.LW.Product(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SettledTitleHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Section title for the settled table.
        e.Value = FXClientUDLL.SF.LW.SettledContract(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NonSettledTitleHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Section title for the non-settled table.
        e.Value = FXClientUDLL.SF.LW.NonSettledContract(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SSYSDTHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Date caption for the settled table; NSYSDTHead returns the same one for the non-settled
        ' table.
        e.Value = FXClientUDLL.SF.LW.SystemDate(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub STNHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Transaction-number caption, also returned by NTNHead.
        e.Value = FXClientUDLL.SF.LW.TransactionNumber(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SBSHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.BuyOrSell(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SsettledlHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.SettledCount(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SPPHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.PandL(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SCHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Attached to the Commission component, with the same caption as commissionTxHead.
        e.Value = FXClientUDLL.SF.LW.Commission(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SUIDHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.User_id(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SpriceHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Price caption for the settled table; NPpriceHead returns the same caption for NPrice.
        e.Value = FXClientUDLL.SF.LW.Price(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub SSellLHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.SellLots(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NSYSDTHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.SystemDate(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NTNHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.TransactionNumber(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NPHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.Product(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NBSHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.BuyOrSell(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NNSLHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.NonSettledLots(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NINTHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Attached to NINT, with the same Interest caption as interestTxHead.
        e.Value = FXClientUDLL.SF.LW.Interest(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub PandlHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Attached to PandL, with the same caption as PandLTxHead.
        e.Value = FXClientUDLL.SF.LW.PandL(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NPpriceHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Attached to NPrice in the non-settled table.
        e.Value = FXClientUDLL.SF.LW.Price(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NNPriceHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        ' Attached to NNPrice; it uses the NowPrice caption, unlike NPrice, which uses Price.
        e.Value = FXClientUDLL.SF.LW.NowPrice(FXClientUDLL.SF.LW.L)
    End Sub
    Public Sub NSLHead(ByVal sender As Object, ByVal e As Stimulsoft.Report.Events.StiGetValueEventArgs)
        e.Value = FXClientUDLL.SF.LW.SellLots(FXClientUDLL.SF.LW.L)
    End Sub
End Class
