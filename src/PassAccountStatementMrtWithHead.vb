' Fills in the text of a Stimulsoft account-statement report while it renders, by attaching
' handlers to the GetValue events of components inherited from PassAccountStatementMrt. The
' constructor keeps one AccountStatusRecord and wires each component once. After that the report
' engine drives everything: it calls a handler whenever that handler's component is rendered and
' prints whatever the handler puts in e.Value. Three sources feed the handlers: the stored record
' for the numeric summary cells, the current rows of the settled and non-settled data sources for
' per-trade cells, and members of FXClientUDLL.SF.LW or SC for the other texts, dates and user
' details. Several handlers serve more than one component, so editing one of them changes every
' cell bound to it.
Imports System.Windows.Controls
Imports Stimulsoft.Base.Context
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Events


Public Class PassAccountStatementMrtWithHead
	Inherits PassAccountStatementMrt

	''' <summary>
	''' Set once by the constructor, with no check, and read on every render by the handlers that
	''' format the summary figures.
	''' </summary>
	Private ASR As FXClientUDLL.AccountStatusRecord

	''' <summary>
	''' VB runs the base class constructor before this body, so every component field named below
	''' must already be assigned by then. An AddHandler on a field that is still Nothing throws a
	''' NullReferenceException. Each event gets one handler here; adding the same handler twice to
	''' one component would make it run twice per render, and the last assignment to e.Value would
	''' win.
	''' </summary>
	Public Sub New(ASR As FXClientUDLL.AccountStatusRecord)
		Me.ASR = ASR
		AddHandler SettledTitle.GetValue, AddressOf SettledTitleHead
		AddHandler NonSettledTitle.GetValue, AddressOf NonSettledTitleHead
		AddHandler SSYSDT.GetValue, AddressOf SSYSDTHead
		AddHandler STN.GetValue, AddressOf STNHead
		
		' SBuy and NBuy share buyHead, and SSell and NSell share sellHead, so the settled and
		' non-settled sections always carry identical text in these spots.
		AddHandler SBuy.GetValue, AddressOf buyHead
		AddHandler SSell.GetValue, AddressOf sellHead
		
		AddHandler PandL.GetValue, AddressOf PandlHead
		
		' Commission gets the same call as commissionTx below, as PandL does with PandLTx, NINT
		' with interestTx and Npandl with floatingTx. Each pair uses two separate methods, so
		' editing one leaves its twin unchanged.
		AddHandler Commission.GetValue, AddressOf SCHead
		AddHandler Sprice.GetValue, AddressOf SpriceHead
		AddHandler SP.GetValue, AddressOf SPHead
		AddHandler NSYS.GetValue, AddressOf NSYSDTHead
		AddHandler NTN.GetValue, AddressOf NTNHead
		AddHandler NP.GetValue, AddressOf NPHead
		AddHandler NBuy.GetValue, AddressOf buyHead
		AddHandler NSell.GetValue, AddressOf sellHead
		AddHandler NINT.GetValue, AddressOf NINTHead
		AddHandler Npandl.GetValue, AddressOf NPandLHead
		AddHandler NPrice.GetValue, AddressOf NPpriceHead
		AddHandler NNPrice.GetValue, AddressOf NNPriceHead
		AddHandler preBalanceTx.GetValue, AddressOf preBalanceTxHead
		AddHandler PandLTx.GetValue, AddressOf PandLTxHead
		AddHandler depositTx.GetValue, AddressOf depositTxHead
		AddHandler adjustTx.GetValue, AddressOf adjustTxHead
		AddHandler interestTx.GetValue, AddressOf interestTxHead
		AddHandler commissionTx.GetValue, AddressOf commissionTxHead
		AddHandler ValidMarginTx.GetValue, AddressOf ValidMarginTxHead
		AddHandler MarginRequiredTx.GetValue, AddressOf MarginRequiredTxHead
		AddHandler BalanceTx.GetValue, AddressOf BalanceTxHead
		AddHandler floatingTx.GetValue, AddressOf floatingTxHead
		AddHandler EquityTx.GetValue, AddressOf EquityTxHead
		' The ...Value components take numbers from the stored record, unlike the ...Tx components
		' above, which take their text from FXClientUDLL.SF.LW.
		AddHandler preBalanceValue.GetValue, AddressOf preBalanceValueHead
		AddHandler PandLValue.GetValue, AddressOf PandLValueHead
		AddHandler depositValue.GetValue, AddressOf depositValueHead
		AddHandler adjustValue.GetValue, AddressOf adjustValueHead
		AddHandler interestValue.GetValue, AddressOf interestValueHead
		AddHandler commissionValue.GetValue, AddressOf commissionValueHead
		AddHandler ValidMarginValue.GetValue, AddressOf ValidMarginValueHead
		AddHandler MarginRequiredValue.GetValue, AddressOf MarginRequiredValueHead
		AddHandler BalanceValue.GetValue, AddressOf BalanceValueHead
		AddHandler floatingValue.GetValue, AddressOf floatingValueHead
		AddHandler EquityValue.GetValue, AddressOf EquityValueHead
		AddHandler AgentName.GetValue, AddressOf AgentNameHead
		AddHandler NowTime.GetValue, AddressOf NowTimeHead
		AddHandler ReportTitle.GetValue, AddressOf ReportTitleHead
		AddHandler FromDate.GetValue, AddressOf FromDateHead
		AddHandler ToDate.GetValue, AddressOf ToDateHead
		AddHandler Tx_sum.GetValue, AddressOf txTotal
		AddHandler tx_sum1.GetValue, AddressOf txTotal
		AddHandler Text36.GetValue, AddressOf AccountBalanceTX
		' These six handlers format the data-source column of the current row themselves, and what
		' they set in e.Value is what the component prints.
		AddHandler DataPassAccountStatementSettled_Buy.GetValue, AddressOf DataPassAccountStatementSettled_BuyTx
		AddHandler DataPassAccountStatementSettled_Sell.GetValue, AddressOf DataPassAccountStatementSettled_SellTx
		AddHandler DataPassAccountStatementNonSettled_Buy.GetValue, AddressOf DataPassAccountStatementNonSettled_BuyTx
		AddHandler DataPassAccountStatementNonSettled_Sell.GetValue, AddressOf DataPassAccountStatementNonSettled_SellTx
		AddHandler DataPassAccountStatementNonSettled_Transaction_Product.GetValue, AddressOf DataPassAccountStatementNonSettled_Transaction_ProductTx
		AddHandler DataPassAccountStatementSettled_Transaction_Product.GetValue, AddressOf DataPassAccountStatementSettled_Transaction_ProductTx
	End Sub
	''' <summary>
	''' Runs once per rendered row, so Data.PassAccountStatementNonSettled refers to the row being
	''' printed. The Transaction_Product value is passed through Helper.GetCurrencyDisplay before it
	''' is shown.
	''' </summary>
	Public Sub DataPassAccountStatementNonSettled_Transaction_ProductTx(sender As Object, e As StiGetValueEventArgs)
		e.Value = Helper.GetCurrencyDisplay(Data.PassAccountStatementNonSettled.Transaction_Product)
	End Sub
	Public Sub DataPassAccountStatementSettled_Transaction_ProductTx(sender As Object, e As StiGetValueEventArgs)
		e.Value = Helper.GetCurrencyDisplay(Data.PassAccountStatementSettled.Transaction_Product)
	End Sub
	Public Sub DataPassAccountStatementNonSettled_BuyTx(sender As Object, e As StiGetValueEventArgs)
		' The lots multiplier is fetched and converted on every row rather than cached. Below 0.1
		' the column keeps two decimals, otherwise one. With a multiplier of 0.01 a Buy of 2.37
		' prints as 2.37; with a multiplier of 1 it prints as 2.4.
		If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
			' An empty cell arrives as Nothing, which CDec reads as zero.
			e.Value = CDec(Data.PassAccountStatementNonSettled.Buy).ToString("0.00")
		Else
			e.Value = CDec(Data.PassAccountStatementNonSettled.Buy).ToString("0.0")
		End If
	End Sub
	''' <summary>
	''' Same decimal rule as the non-settled Buy handler, applied to the Sell column.
	''' </summary>
	Public Sub DataPassAccountStatementNonSettled_SellTx(sender As Object, e As StiGetValueEventArgs)
		If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
			e.Value = CDec(Data.PassAccountStatementNonSettled.Sell).ToString("0.00")
		Else
			e.Value = CDec(Data.PassAccountStatementNonSettled.Sell).ToString("0.0")
		End If
	End Sub
	''' <summary>
	''' Same decimal rule, applied to the settled Sell column; the multiplier is queried again for
	''' each row here too.
	''' </summary>
	Public Sub DataPassAccountStatementSettled_SellTx(sender As Object, e As StiGetValueEventArgs)
		If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
			e.Value = CDec(Data.PassAccountStatementSettled.Sell).ToString("0.00")
		Else
			e.Value = CDec(Data.PassAccountStatementSettled.Sell).ToString("0.0")
		End If
	End Sub
	''' <summary>
	''' Same decimal rule, applied to the settled Buy column.
	''' </summary>
	Public Sub DataPassAccountStatementSettled_BuyTx(sender As Object, e As StiGetValueEventArgs)
		If Convert.ToDouble(SC.CF.GetClientLotsMultiplier(0, "")) < 0.1 Then
			e.Value = CDec(Data.PassAccountStatementSettled.Buy).ToString("0.00")

		Else
			e.Value = CDec(Data.PassAccountStatementSettled.Buy).ToString("0.0")
		End If
	End Sub
	''' <summary>
	''' Takes nothing from the stored record; the text comes from FXClientUDLL.SF.LW.AccountBalance
	''' with the same argument every ...TxHead handler passes.
	''' </summary>
	Public Sub AccountBalanceTX(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.AccountBalance(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub txTotal(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = "ttt:"
	End Sub

	''' <summary>
	''' Makes the same call as floatingTxHead, so Npandl and floatingTx show identical text.
	''' </summary>
	Public Sub NPandLHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.FloatingPandL(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub buyHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.BuyIn(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub sellHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SellOut(FXClientUDLL.SF.LW.L)
	End Sub
	''' <summary>
	''' The end date is joined after a fixed prefix with no explicit format, so CStr decides how it
	''' is written.
	''' </summary>
	Public Sub ToDateHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = "ccc:" & CStr(SC.userenddate)
	End Sub
	Public Sub FromDateHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = "dd:" & CStr(SC.userstatrdate)
	End Sub
	Public Sub AgentNameHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		' The result is the User_id text, a colon, then the user name. CType throws
		' InvalidCastException if SC.myc holds another type, and if SC.myc is Nothing the
		' .UserName access throws.
		e.Value = FXClientUDLL.SF.LW.User_id(FXClientUDLL.SF.LW.L) & ":" & CType(SC.myc, FXClientUDLL.FXProcessLoginAndRC).UserName
	End Sub
	Public Sub NowTimeHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		' Prints whatever SC.ServerTime holds when the component renders, not its value when the
		' report object was built.
		e.Value = CStr(SC.ServerTime)
	End Sub
	Public Sub ReportTitleHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Statement(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub preBalanceValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		' The custom pattern 0.00 gives exactly two decimals, no group separators and the current
		' culture's decimal separator. For example, 1234.5 becomes 1234.50 and -3.456 becomes
		' -3.46.
		e.Value = ASR.Prebalance.ToString("0.00")
	End Sub
	Public Sub PandLValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.PandL.ToString("0.00")
	End Sub
	Public Sub depositValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		' Deposit and CommissionValue are called as methods but formatted like the other summary
		' values.
		e.Value = ASR.Deposit().ToString("0.00")
	End Sub
	Public Sub adjustValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.NetAdjust.ToString("0.00")
	End Sub
	Public Sub interestValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.Interest.ToString("0.00")
	End Sub
	Public Sub commissionValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.CommissionValue().ToString("0.00")
	End Sub
	Public Sub ValidMarginValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		' ValidMargin, Balance and Equity are the only record members here that take an argument,
		' and each one is passed True.
		e.Value = ASR.ValidMargin(True).ToString("0.00")
	End Sub
	Public Sub MarginRequiredValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.MarginRequired.ToString("0.00")
	End Sub
	Public Sub BalanceValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.Balance(True).ToString("0.00")

	End Sub
	Public Sub floatingValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = ASR.Floating.ToString("0.00")
	End Sub
	Public Sub EquityValueHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)

		e.Value = ASR.Equity(True).ToString("0.00")
	End Sub

	''' <summary>
	''' Each ...TxHead handler below passes FXClientUDLL.SF.LW.L to one member of FXClientUDLL.SF.LW
	''' and forwards the result unchanged, with no formatting of its own.
	''' </summary>
	Public Sub preBalanceTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.PreBalance(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub PandLTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.PandL(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub depositTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.NetDeposit(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub adjustTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Adjustment(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub interestTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Interest(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub commissionTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Commission(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub ValidMarginTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.ValidMargin(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub MarginRequiredTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.MarginRequired(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub BalanceTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Balance(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub floatingTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.FloatingPandL(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub EquityTxHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Equity(FXClientUDLL.SF.LW.L)
	End Sub
	''' <summary>
	''' SPHead and NPHead return the same text, as do SSYSDTHead and NSYSDTHead, STNHead and
	''' NTNHead, and SpriceHead and NPpriceHead. This keeps the settled and non-settled sections
	''' matching.
	''' </summary>
	Public Sub SPHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Product(FXClientUDLL.SF.LW.L)
	End Sub
	''' <summary>
	''' SettledTitle and NonSettledTitle draw on different members, so the two sections differ only
	''' in this text and in their data rows.
	''' </summary>
	Public Sub SettledTitleHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SettledContract(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NonSettledTitleHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.NonSettledContract(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SSYSDTHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SystemDate(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub STNHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.TransactionNumber(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SBSHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.BuyOrSell(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SsettledlHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SettledCount(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SPPHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.PandL(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SCHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Commission(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SUIDHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.User_id(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SpriceHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Price(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub SSellLHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SellLots(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NSYSDTHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SystemDate(FXClientUDLL.SF.LW.L)
	End Sub

	Public Sub NTNHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.TransactionNumber(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NPHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Product(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NBSHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.BuyOrSell(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NNSLHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.NonSettledLots(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NINTHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Interest(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub PandlHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.PandL(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NPpriceHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.Price(FXClientUDLL.SF.LW.L)
	End Sub
	''' <summary>
	''' NNPrice is the only component fed by NowPrice. Its neighbour NPrice uses Price through
	''' NPpriceHead.
	''' </summary>
	Public Sub NNPriceHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.NowPrice(FXClientUDLL.SF.LW.L)
	End Sub
	Public Sub NSLHead(ByVal sender As Object, ByVal e As StiGetValueEventArgs)
		e.Value = FXClientUDLL.SF.LW.SellLots(FXClientUDLL.SF.LW.L)
	End Sub

End Class
