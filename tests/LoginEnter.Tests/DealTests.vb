Imports System.Windows
Imports System.Windows.Controls
Imports FXClientUDLL
Imports Xunit

''' <summary>Market deals, closing positions, stop orders, new and deleted limit orders.</summary>
Public Class DealTests
    ''' <summary>
    ''' T and L are shorthands for the column sets whose Alias names the table columns read below.
    ''' </summary>
    Private Shared ReadOnly T As Transaction_ = SF.FXSO.Transaction
    Private Shared ReadOnly L As LimitOrder = SF.FXSO.LimitOrder

    ''' <summary>Whether the grid has a row whose column holds n.</summary>
    Private Shared Function Shows(ByVal w As World, ByVal grid As String, ByVal column As String, ByVal n As Long) As Boolean
        ' Any grid row counts. Each cell is converted to Long before it is compared, so the number
        ' must be numeric in every row.
        Return World.Rows(w.Find(Of DataGrid)(grid)).Any(Function(i) CLng(World.Cell(i, column)) = n)
    End Function

    ''' <summary>
    ''' A linear scan that returns the first row whose column equals n, or Nothing when there is
    ''' none. The callers check removal with Assert.Null, and elsewhere they use the result
    ''' directly, which fails if the row is missing.
    ''' </summary>
    Private Shared Function RowOf(ByVal dt As Silverlight.DataTable, ByVal column As String, ByVal n As Long) As Silverlight.DataRow
        For i As Integer = 0 To dt.Rows.Count - 1
            If CLng(dt.Rows(i)(column)) = n Then Return dt.Rows(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Keeps everything Printed returns across all polls, so the text still counts when it showed
    ''' up in an earlier poll than the one that checks.
    ''' </summary>
    Private Shared Function WaitForPrinted(ByVal w As World, ByVal text As String) As Boolean
        Dim seen As String = ""
        Return w.WaitFor(Function()
                             seen &= w.Printed()
                             Return seen.Contains(text)
                         End Function)
    End Function

    ''' <summary>The message dialog shows text (a line of it); its OK closes it.</summary>
    Private Shared Sub Says(ByVal w As World, ByVal text As String)
        ' The dialog must already be open. Trailing whitespace is trimmed off the message before
        ' the comparison, and the OK click leaves no dialog in the way of the next step.
        Assert.True(Helper.frmMessageBox.IsOpen)
        Assert.Equal(text, CStr(Helper.frmMessageBox.MessageConct).TrimEnd())
        w.Run("click OKButton")
    End Sub

    Private Shared Function Account(ByVal w As World, ByVal column As String) As Decimal
        ' Single requires the account grid to hold exactly one row. It throws on none or several.
        Return CDec(World.Cell(World.Rows(w.Find(Of DataGrid)("UserAge")).Single(), column))
    End Function

    <Fact>
    Public Sub MarketDealChecksLotsOpensThePositionAndCancelOrCountdownClosesTheDialog()
        Using w As New World
            w.Login()
            Dim open As Silverlight.DataTable = SC.myc.NonSettledTransactionDTI
            Dim before As Integer = open.Rows.Count
            Dim deal As PGDeal = w.Main.pgdeal
            Dim pi As Integer = SC.CF.GetProductIndex("LLGUSD")
            ' The Buy button on the LLGUSD panel opens the deal dialog with the product, the
            ' product's time-out and the client's default lots. Button2 closes it without dealing.
            w.Run("click pgllg3.ProductBuy")
            Assert.True(deal.IsOpen)
            Assert.Equal(Helper.GetCurrencyDisplay("LLGUSD"), w.Find(Of TextBlock)("CUrreny").Text)
            Assert.Equal(SC.CF.GetTimeOut(pi).ToString(), w.Find(Of TextBlock)("TxtTime").Text)
            Dim lots As Decimal = SC.myc.ClientDT.Rows(0)(SF.FXSO.clientUser.SettingDealLots.Alias)
            Assert.Equal(lots, CDec(w.Find(Of ComboBox)("cbLots").SelectedItem))
            w.Run("click Button2")
            Assert.False(deal.IsOpen)

            w.Run("click pgllg3.ProductBuy")
            ' The four rejected entries are text, zero, one step above the maximum and one and a
            ' half steps. With max 10 and step 0.1, the entry 10.1 is answered with "10.0!".
            Dim max As Decimal = SC.CF.GetClientMaxLots(0, ""), lotStep As Decimal = SC.CF.GetClientLotsMultiplier(0, "")
            Dim bad As String(,) = {{"abc", LanguageWord.ZerroZm(SC.lw)}, {"0", LanguageWord.ZerroZm3(SC.lw)},
                                    {CStr(max + lotStep), max.ToString("0.0") & "!"}, {CStr(lotStep * 1.5D), LanguageWord.ZerroZm4(SC.lw)}}
            For i As Integer = 0 To bad.GetLength(0) - 1
                w.Run("set cbLots " & bad(i, 0), "click Button1")
                Says(w, bad(i, 1))
            Next
            ' After a pause the open table has not grown, so no rejected entry reached the server.
            w.Run("wait 1")
            Assert.Equal(before, open.Rows.Count)

            w.Printed()
            w.Run("set cbLots " & lots.ToString("0.0"), "click Button1")
            ' The position counts as opened only after the verification message is printed.
            Assert.True(WaitForPrinted(w, "[message] " & SF.LW.YourDealHasBeenVerified(SF.LW.L)))
            Assert.Equal(before + 1, open.Rows.Count)
            ' The new position is appended as the last row.
            Dim dr As Silverlight.DataRow = open.Rows(before)
            Dim n As Long = dr(T.TransactionNumber.Alias)
            Assert.Equal("LLGUSD", CStr(dr(T.Product.Alias)))
            Assert.True(CBool(dr(T.BuyorSell.Alias)))
            Assert.Equal(lots, CDec(dr(T.NonSettledLots.Alias)))
            Dim size As Decimal = SC.myc.PriceDTI.Rows(pi)("ContractSize")
            ' For a buy the row's P&L is (now price − deal price) × lots × contract size, rounded
            ' to cents. No currency conversion applies to this USD-quoted product.
            Assert.Equal(Math.Round((CDec(dr(AliasString.NowPrice)) - CDec(dr(T.Price.Alias))) * lots * size, 2), CDec(dr(AliasString.PandL)))
            Assert.True(Shows(w, "NonSettled2", T.TransactionNumber.Alias, n))
            Assert.True(Shows(w, "TodayOrder", T.TransactionNumber.Alias, n))
            ' The account's interest is the sum over all open rows, rounded to 2 places, not the
            ' new row's interest alone.
            Dim interest As Decimal = open.Rows.Cast(Of Silverlight.DataRow).Sum(Function(r) CDec(r(AliasString.Interest)))
            Assert.Equal(Math.Round(interest, 2), Account(w, "Interest"))
            Assert.Equal(CDec(SC.myc.ClientDT.Rows(0)(SF.FXSO.clientUser.MarginRequired.Alias)), Account(w, "MarginRequired"))

            w.Run("click Button2")

            ' On the LLSUSD Sell dialog the price shows as many decimals as the fraction part of
            ' CurrencyFormat, e.g. "0.000" gives 3.
            w.Run("click pgllg4.ProductSell")
            Assert.True(deal.IsOpen)
            Assert.Equal(Helper.GetCurrencyDisplay("LLSUSD"), w.Find(Of TextBlock)("CUrreny").Text)
            Assert.Matches("^\d+\.\d{" & SC.CF.CurrencyFormat("LLSUSD").Split("."c)(1).Length & "}$", w.Find(Of TextBlock)("TxtPrice").Text)
            Dim secs As Integer = SC.CF.GetTimeOut(SC.CF.GetProductIndex("LLSUSD"))
            ' After 2.5 s the countdown shows fewer seconds than the time-out.
            w.Run("wait 2.5")
            Assert.True(CInt(w.Find(Of TextBlock)("TxtTime").Text) < secs)
            ' The dialog closes itself once the countdown ends, allowing 2 s of slack. No deal
            ' follows, so the count stays at before + 1.
            Assert.True(w.WaitFor(Function() Not deal.IsOpen, secs + 2))
            Assert.Equal(before + 1, open.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CloseButtonSettlesThePositionIntoAClosedTradeAndTheAccountFollows()
        Using w As New World
            w.Login()
            Dim open As Silverlight.DataTable = SC.myc.NonSettledTransactionDTI, settled As Silverlight.DataTable = SC.myc.SettledTransactionDTI
            ' Uses the last open position. Its number, size and side are read before the click,
            ' because the row leaves the table after settling.
            Dim k As Integer = open.Rows.Count - 1
            Dim n As Long = open.Rows(k)(T.TransactionNumber.Alias), lots As Decimal = open.Rows(k)(T.NonSettledLots.Alias)
            Dim buy As Boolean = open.Rows(k)(T.BuyorSell.Alias)
            Dim pandl As Decimal = Account(w, "PandL"), margin As Decimal = Account(w, "MarginRequired")
            ' The close dialog carries the position number and shows the opposite side on Button1.
            ' Its last lots item is the full position size.
            w.Run("click NonSettled2[" & k & "].平仓")
            Assert.True(w.Main.pgdeal.IsOpen)
            Assert.Equal(CStr(n), w.Find(Of TextBlock)("TxtNumber").Text)
            Assert.Equal(If(buy, "卖出", "买入"), CStr(w.Find(Of Button)("Button1").Content))
            Dim cb As ComboBox = w.Find(Of ComboBox)("cbLots")
            Assert.Equal(lots, CDec(cb.Items(cb.Items.Count - 1)))

            w.Printed()
            ' Closes the whole position, so it must leave the open table and the open grid.
            w.Run("set cbLots " & CStr(cb.Items(cb.Items.Count - 1)), "click Button1")
            Assert.True(WaitForPrinted(w, "[message] " & SF.LW.YourDealHasBeenVerified(SF.LW.L)))
            Assert.Null(RowOf(open, T.TransactionNumber.Alias, n))
            Assert.False(Shows(w, "NonSettled2", T.TransactionNumber.Alias, n))
            ' The newest settled row records the position under its buy or sell number, depending
            ' on its side.
            Dim sp As Silverlight.DataRow = settled.Rows(settled.Rows.Count - 1)
            Assert.Equal(n, CLng(sp(If(buy, SF.FXSO.SettledPosition.BuyTransactionNumber, SF.FXSO.SettledPosition.SellTransactionNumber).Alias)))
            Assert.Equal(lots, CDec(sp(SF.FXSO.SettledPosition.Lots.Alias)))
            Assert.Equal(settled.Rows.Count, World.Rows(w.Find(Of DataGrid)("SettledCTransaction")).Count)
            ' The account P&L grows by exactly the settled P&L, and the margin follows ClientDT
            ' and drops.
            Assert.Equal(pandl + CDec(sp(SF.FXSO.SettledPosition.PandL.Alias)), Account(w, "PandL"))
            Assert.Equal(CDec(SC.myc.ClientDT.Rows(0)(SF.FXSO.clientUser.MarginRequired.Alias)), Account(w, "MarginRequired"))
            Assert.True(Account(w, "MarginRequired") < margin)
            w.Run("click Button2")
        End Using
    End Sub

    <Fact>
    Public Sub StopLossIsSuggestedCheckedPlacedOnThePositionAndCancelledAgain()
        Using w As New World
            w.Login()
            Dim open As Silverlight.DataTable = SC.myc.NonSettledTransactionDTI, orders As Silverlight.DataTable = SC.myc.LimitOrderDTI
            ' Picks the first LLGUSD or LLSUSD position with neither a stop loss nor a take
            ' profit. First throws if there is none.
            Dim k As Integer = Enumerable.Range(0, open.Rows.Count).First(Function(i) {"LLGUSD", "LLSUSD"}.Contains(CStr(open.Rows(i)(T.Product.Alias))) _
                AndAlso open.Rows(i)(AliasString.StopLoss) Is DBNull.Value AndAlso open.Rows(i)(AliasString.StopProfit) Is DBNull.Value)
            Dim dr As Silverlight.DataRow = open.Rows(k)
            Dim n As Long = dr(T.TransactionNumber.Alias), buy As Boolean = dr(T.BuyorSell.Alias), product As String = dr(T.Product.Alias)
            Dim pi As Integer = SC.CF.GetProductIndex(product), fmt As String = SC.CF.CurrencyFormat(product)
            Dim away As Integer = SC.CF.GetGroupLimitOrderMinAcceptRange("", pi)
            ' The stop loss closes the position on the other side: below the market for a buy, above it for a sell.
            Dim side As Integer = If(buy, -1, 1)
            Dim dialog As PGLimterForStop = w.Main.pglimiterforstop
            ' The stop dialog suggests the closing-side price moved away from the market by the
            ' minimum accepted range. For a buy with range 30 that is the bid moved by −30.
            w.Run("click NonSettled2[" & k & "].止蚀")
            Assert.True(dialog.IsOpen)
            Assert.Equal(CStr(n), w.Find(Of TextBlock)("TxtNum_").Text)
            Assert.Equal(If(buy, "低于", "高于"), w.Find(Of TextBlock)("TextBlock7").Text)
            Assert.Equal(SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, Not buy), side * away).ToString(fmt), w.Find(Of TextBlock)("TxtPrice_").Text)
            ' The default entry lies on the stop side of that closing price.
            Assert.True(side * (CDec(w.Find(Of TextBox)("TextBox1").Text) - SC.CF.GetBuySellPrice(pi, Not buy)) > 0)

            Dim before As Integer = orders.Rows.Count
            ' A level 20 on the wrong side of the market is rejected with the message for the
            ' side, and no order is added.
            w.Run("set TextBox1 " & SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, Not buy), -side * 20).ToString(fmt), "click OKButton")
            Says(w, If(buy, SF.LW.LowerLimitTooCloseFromMarket, SF.LW.UpperLimitTooCloseFromMarket)(SF.LW.L))
            w.Run("wait 1")
            Assert.Equal(before, orders.Rows.Count)

            ' Lies 20 past the minimum range. It is formatted and then parsed back, so it equals
            ' the stored value to the product's decimals.
            Dim level As Decimal = CDec(SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, Not buy), side * (away + 20)).ToString(fmt))
            w.Run("set TextBox1 " & level.ToString(fmt), "click OKButton")
            ' The success wording is read at index 1, not at SF.LW.L.
            Assert.True(w.WaitFor(Function() w.Find(Of TextBlock)("TextBlock1").Text = SF.LW.CreatingLimitOrderIsSuccess(1)))
            ' dr is the same DataRow object, so the stop loss appears on it in place, and in grid
            ' row k as well.
            Assert.Equal(level, CDec(dr(AliasString.StopLoss)))
            Assert.Equal(level, CDec(World.Cell(World.Rows(w.Find(Of DataGrid)("NonSettled2"))(k), AliasString.StopLoss)))
            Dim stopNumber As Long = dr(T.StopLossLimitNumber.Alias)
            ' The new limit order links back to the position through PliqTransactionNumber.
            Assert.Equal(n, CLng(RowOf(orders, L.LimitOrderNumber.Alias, stopNumber)(L.PliqTransactionNumber.Alias)))

            ' When reopened, the dialog locks the box at the existing level, and OK now deletes
            ' the stop loss instead of placing one.
            w.Run("click Button1", "click NonSettled2[" & k & "].止蚀")
            Assert.True(dialog.IsOpen)
            Assert.False(w.Find(Of TextBox)("TextBox1").IsEnabled)
            Assert.Equal(level, CDec(w.Find(Of TextBox)("TextBox1").Text))
            w.Printed()
            w.Run("click OKButton")
            Assert.True(WaitForPrinted(w, "[message] " & SF.LW.DeletingLimitOrderIsSuccess(2)))
            ' Deleting clears the position's stop loss, drops the order from the pending table and
            ' shows it among the cancelled orders.
            Assert.Equal(DBNull.Value, dr(AliasString.StopLoss))
            Assert.Null(RowOf(orders, L.LimitOrderNumber.Alias, stopNumber))
            Assert.True(Shows(w, "CanelLimit", L.LimitOrderNumber.Alias, stopNumber))
        End Using
    End Sub

    <Fact>
    Public Sub LimitOrderIsSuggestedCheckedAndPlacedAmongThePendingOrders()
        Using w As New World
            w.Login()
            Dim orders As Silverlight.DataTable = SC.myc.LimitOrderDTI, client As Silverlight.DataRow = SC.myc.ClientDT.Rows(0)
            ' The new limit-order dialog starts on the first available product, with the client's
            ' default lots, side and order type.
            w.Run("click TButton.Button3")
            Assert.True(w.Main.pglimte.IsOpen)
            Dim product As String = Helper.GetCurrencyE(CStr(w.Find(Of ComboBox)("CbProduct").SelectedItem))
            Assert.Equal(CStr(SC.myc.ProductAvaliableDTI.Rows(0)(SF.FXSO.ProductAvaliableGroupSetting.ProductName.Alias)), product)
            Assert.Equal(CDec(client(SF.FXSO.clientUser.SettingLimitLots.Alias)), CDec(w.Find(Of wmtLibrarys.Controls.wmtLibComboBoxEditable)("CbLots")._TextBoxInput.Text))
            Dim buy As Boolean = client(SF.FXSO.clientUser.SettingLimitBuyOrSell.Alias)
            Assert.Equal(buy, w.Find(Of RadioButton)("RadioButton4").IsChecked = True)
            Assert.Equal(CInt(client(SF.FXSO.clientUser.SettingLimitType.Alias)) = 0, w.Find(Of RadioButton)("RadioButton1").IsChecked = True)
            Dim pi As Integer = SC.CF.GetProductIndex(product), fmt As String = SC.CF.CurrencyFormat(product)
            Dim away As Integer = SC.CF.GetGroupLimitOrderMinAcceptRange("", pi), far As Integer = SC.CF.GetGroupLimitOrderMaxAcceptRange("", pi)
            ' The shown upper and lower bounds are the side's price plus and minus the minimum
            ' accepted range.
            Assert.Equal(SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, buy), away).ToString(fmt), w.Find(Of TextBlock)("TxtUpperLimit").Text)
            Assert.Equal(SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, buy), -away).ToString(fmt), w.Find(Of TextBlock)("TxtLowerLimit").Text)

            Dim before As Integer = orders.Rows.Count
            ' 20 below the price is rejected as too close. The maximum range plus 50, measured
            ' from GetMarketPrice, is rejected as too far.
            w.Run("set TextBox1 " & SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, buy), -20).ToString(fmt), "click OKButton")
            Says(w, SF.LW.UpperLimitTooCloseFromMarket(SF.LW.L))
            w.Run("set TextBox1 " & SC.CF.AddCurrencyPoint(pi, SC.CF.GetMarketPrice(pi, ""), far + 50).ToString(fmt), "click OKButton")
            Says(w, SF.LW.UpperLimitTooFarFromMarket(SF.LW.L))
            w.Run("wait 1")
            Assert.Equal(before, orders.Rows.Count)

            ' 30 beyond the minimum range is accepted. It is formatted and parsed back to the
            ' product's decimals before the comparison with the stored upper limit.
            Dim upper As Decimal = CDec(SC.CF.AddCurrencyPoint(pi, SC.CF.GetBuySellPrice(pi, buy), away + 30).ToString(fmt))
            w.Printed()
            w.Run("set TextBox1 " & upper.ToString(fmt), "click OKButton")
            Assert.True(WaitForPrinted(w, "[message] " & SF.LW.CreateAdvanceLimitOrder(1)))
            Assert.Equal(before + 1, orders.Rows.Count)
            ' The order is appended with only an upper limit, and it appears in the pending-orders
            ' grid.
            Dim lo As Silverlight.DataRow = orders.Rows(before)
            Assert.Equal(product, CStr(lo(L.Product.Alias)))
            Assert.Equal(upper, CDec(lo(L.UpperLimit.Alias)))
            Assert.Equal(DBNull.Value, lo(L.LowerLimit.Alias))
            Assert.Equal(buy, CBool(lo(L.BuyorSell.Alias)))
            Assert.True(Shows(w, "NewLimter", L.LimitOrderNumber.Alias, lo(L.LimitOrderNumber.Alias)))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteButtonMovesThePendingOrderToTheCancelledOrders()
        Using w As New World
            w.Login()
            Dim orders As Silverlight.DataTable = SC.myc.LimitOrderDTI
            ' Deletes the first pending order through its grid row.
            Dim n As Long = orders.Rows(0)(L.LimitOrderNumber.Alias)
            w.Run("click NewLimter[0].删除")
            Assert.True(w.Main.pgdelte.IsOpen)
            ' The confirm dialog's title and text both carry the order number.
            Assert.Equal("删除限价单(" & n & ")", CStr(w.Main.pgdelte.Title))
            Assert.Contains(CStr(n), w.Find(Of TextBlock)("TextBlock1").Text)
            w.Printed()
            w.Run("click OKButton")
            Assert.True(WaitForPrinted(w, "[message] " & SF.LW.DeletingLimitOrderIsSuccess(2)))
            Assert.Null(RowOf(orders, L.LimitOrderNumber.Alias, n))
            Assert.False(Shows(w, "NewLimter", L.LimitOrderNumber.Alias, n))
            ' The deleted order leaves the pending table and moves to CancelLimitOrderDT with
            ' status "Deleted", and it appears in the cancelled grid.
            Assert.Equal("Deleted", CStr(RowOf(SC.myc.CancelLimitOrderDT, L.LimitOrderNumber.Alias, n)(L.ReachStatus.Alias)))
            Assert.True(Shows(w, "CanelLimit", L.LimitOrderNumber.Alias, n))
        End Using
    End Sub
End Class
