' Builds ISSelectArray column lists for grids and queries about limit orders, transactions,
' settled positions and margin. Most builders construct a new array on each call and Add entries
' in display order. Other builders reuse them and change only the copy they receive. Server
' variants call a client builder and append a User_id column. WithoutBuyOrSell variants call a
' builder and Remove the BuyorSell entry by its Alias. Entries are addressed by Alias, both for
' Remove and for the elements lookup that overrides a caption.
Imports FXClientUDLL.InfoSys
Imports FXClientUDLL
Imports FXClientUDLL.SF
Public Module SelectFunction

    ''' <summary>
    ''' Evaluated once, when the module is first used, so a later change to SF.LW.L does not update
    ''' this caption.
    ''' </summary>
    Public CommissionCaption As String = SF.LW.Commission(SF.LW.L)

    ''' <summary>
    ''' The first two columns come straight from clientUser. The last four have an empty expression
    ''' text and set only a base type, an AliasString key and text from SF.LW, so callers find them
    ''' by alias.
    ''' </summary>
    Public Function MarginSelectStyle() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.clientUser.User_id)
        iss.Add(SF.FXSO.clientUser.MarginRequired)
        iss.Add(New ISSelect(New ISExpression("", basetype.Double, False), AliasString.Balance, SF.LW.Balance(SF.LW.L)))
        iss.Add(New ISSelect(New ISExpression("", basetype.Double, False), AliasString.Floating, SF.LW.FloatingPandL(SF.LW.L)))
        iss.Add(New ISSelect(New ISExpression("", basetype.Double, False), AliasString.Percentage, SF.LW.Percentage(SF.LW.L)))
        iss.Add(New ISSelect(New ISExpression("", basetype.String, False), AliasString.OKStatus, SF.LW.OKStatus(SF.LW.L)))
        Return iss
    End Function

    Public Function LimitOrderWithGroup() As ISSelectArray
        ' Starts from the list that GenerateISSelect produces for the converted LimitOrder, then
        ' appends GroupName, reached through the limit order's ForeignClientUser.
        Dim iss = PublicModule.CTC(SF.FXSO.LimitOrder).GenerateISSelect()
        iss.Add(SF.FXSO.LimitOrder.ForeignClientUser.GroupName)
        Return iss
    End Function


    ''' <summary>
    ''' Returns a new, empty ISSelectArray.
    ''' </summary>
    Public Function DealerStyleSmallLimitOrder() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function

    ''' <summary>
    ''' Returns a new, empty ISSelectArray.
    ''' </summary>
    Public Function DealerStyleBigLimitOrder() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function

    ''' <summary>
    ''' Identical to ClientStyleLimitOrder except for the LimitOrder User_id column appended at the
    ''' end.
    ''' </summary>
    Public Function ServerLimitOrder() As ISSelectArray
        Dim iss As ISSelectArray = ClientStyleLimitOrder()
        iss.Add(SF.FXSO.LimitOrder.User_id)
        Return iss
    End Function

    ''' <summary>
    ''' ClientStyleOKLimitOrder plus the LimitOrder User_id column.
    ''' </summary>
    Public Function ServerOKLimitOrder() As ISSelectArray
        Dim iss As ISSelectArray = ClientStyleOKLimitOrder()
        iss.Add(SF.FXSO.LimitOrder.User_id)
        Return iss
    End Function
    ''' <summary>
    ''' ClientStyleCancelLimitOrder plus the LimitOrder User_id column.
    ''' </summary>
    Public Function ServerCancelLimitOrder() As ISSelectArray
        Dim iss As ISSelectArray = ClientStyleCancelLimitOrder()
        iss.Add(SF.FXSO.LimitOrder.User_id)
        Return iss
    End Function

    ''' <summary>
    ''' Pending limit order columns: the two limits, the reach status, the place date and the stop
    ''' loss and stop profit limits.
    ''' </summary>
    Public Function ClientStyleLimitOrder() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.LimitOrder.LimitOrderNumber)
        iss.Add(SF.FXSO.LimitOrder.Product)
        iss.Add(SF.FXSO.LimitOrder.BuyorSell)
        iss.Add(SF.FXSO.LimitOrder.UpperLimit)
        iss.Add(SF.FXSO.LimitOrder.LowerLimit)
        iss.Add(SF.FXSO.LimitOrder.Lots)
        iss.Add(SF.FXSO.LimitOrder.ReachStatus)
        iss.Add(SF.FXSO.LimitOrder.PlaceDate)
        iss.Add(SF.FXSO.LimitOrder.LimitOrderType)
        iss.Add(SF.FXSO.LimitOrder.StopLossLimit)
        iss.Add(SF.FXSO.LimitOrder.StopProfitLimit)
        iss.Add(SF.FXSO.LimitOrder.PliqTransactionNumber)
        ' Must follow the Add above, because the entry is found through its Alias. It replaces the
        ' default caption of PliqTransactionNumber with the StopSimple text.
        iss.elements(SF.FXSO.LimitOrder.PliqTransactionNumber.Alias).Caption = SF.LW.StopSimple(SF.LW.L)
        Return iss
    End Function
    Public Function ClientStyleLimitOrderLite() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function
    ''' <summary>
    ''' Mixes the Transaction date and price with LimitOrder columns. It shows
    ''' FinalTransactionNumber in place of PliqTransactionNumber and has no ReachStatus or stop
    ''' limits.
    ''' </summary>
    Public Function ClientStyleOKLimitOrder() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.LimitOrder.LimitOrderNumber)
        iss.Add(SF.FXSO.Transaction.TransactionDate)
        iss.Add(SF.FXSO.Transaction.Price)
        iss.Add(SF.FXSO.LimitOrder.Product)
        iss.Add(SF.FXSO.LimitOrder.BuyorSell)
        iss.Add(SF.FXSO.LimitOrder.UpperLimit)
        iss.Add(SF.FXSO.LimitOrder.LowerLimit)
        iss.Add(SF.FXSO.LimitOrder.Lots)
        iss.Add(SF.FXSO.LimitOrder.LimitOrderType)
        iss.Add(SF.FXSO.LimitOrder.FinalTransactionNumber)
        iss.Add(SF.FXSO.LimitOrder.PlaceDate)
        Return iss
    End Function
    ''' <summary>
    ''' Same column set as ClientStyleLimitOrder, except that UpdateDate replaces PlaceDate and stop
    ''' profit comes before stop loss. It applies the same caption override.
    ''' </summary>
    Public Function ClientStyleCancelLimitOrder() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.LimitOrder.LimitOrderNumber)
        iss.Add(SF.FXSO.LimitOrder.Product)
        iss.Add(SF.FXSO.LimitOrder.BuyorSell)
        iss.Add(SF.FXSO.LimitOrder.UpperLimit)
        iss.Add(SF.FXSO.LimitOrder.LowerLimit)
        iss.Add(SF.FXSO.LimitOrder.Lots)
        iss.Add(SF.FXSO.LimitOrder.ReachStatus)
        iss.Add(SF.FXSO.LimitOrder.UpdateDate)
        iss.Add(SF.FXSO.LimitOrder.LimitOrderType)
        iss.Add(SF.FXSO.LimitOrder.StopProfitLimit)
        iss.Add(SF.FXSO.LimitOrder.StopLossLimit)
        iss.Add(SF.FXSO.LimitOrder.PliqTransactionNumber)
        iss.elements(SF.FXSO.LimitOrder.PliqTransactionNumber.Alias).Caption = SF.LW.StopSimple(SF.LW.L)
        Return iss
    End Function

    ''' <summary>
    ''' Safe to Remove here because ClientStyleOKLimitOrder builds a new array on each call, so
    ''' other callers keep their BuyorSell column.
    ''' </summary>
    Public Function ClientStyleOKLimitOrderWithoutBuyOrSell() As ISSelectArray
        Dim iss As ISSelectArray = ClientStyleOKLimitOrder()
        iss.Remove(SF.FXSO.LimitOrder.BuyorSell.Alias)
        Return iss
    End Function
    ''' <summary>
    ''' Removes BuyorSell from a new cancel-style list.
    ''' </summary>
    Public Function ClientStyleCancelLimitOrderWithoutBuyOrSell() As ISSelectArray
        Dim iss As ISSelectArray = ClientStyleCancelLimitOrder()
        iss.Remove(SF.FXSO.LimitOrder.BuyorSell.Alias)
        Return iss
    End Function

    ''' <summary>
    ''' Removes BuyorSell from a new pending-style list.
    ''' </summary>
    Public Function ClientStyleLimitOrderWithoutBuyOrSell() As ISSelectArray
        Dim iss As ISSelectArray = ClientStyleLimitOrder()
        iss.Remove(SF.FXSO.LimitOrder.BuyorSell.Alias)
        Return iss
    End Function
    ''' <summary>
    ''' Per-product buy, sell and net lots with the cut price, all taken from MarginCutLots.
    ''' </summary>
    Public Function ForDealerCutMargin() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.MarginCutLots.Product)
        iss.Add(SF.FXSO.MarginCutLots.BuyLots)
        iss.Add(SF.FXSO.MarginCutLots.SellLots)
        iss.Add(SF.FXSO.MarginCutLots.NetLots)
        iss.Add(SF.FXSO.MarginCutLots.CutPrice)
        Return iss
    End Function
    Public Function DealerStyleQuoteLog() As ISSelectArray
        Dim iss As ISSelectArray
        Return iss
    End Function
    ''' <summary>
    ''' Builds exactly the same list as ClientSideSettledTransactionStyle. It strips the direction,
    ''' the buyer's User_id, the two separate commission parts and LotsEndPrice. The combined column
    ''' keyed by AliasString.CommissionAlias is not among the removed aliases.
    ''' </summary>
    Public Function ClientSideSettledTransactionForStatement() As ISSelectArray
        Dim iss As ISSelectArray = ServerSideSettledTransaction()
        iss.Remove(SF.FXSO.SettledPosition.BuyOrSellLater.Alias)
        iss.Remove(SF.FXSO.SettledPosition.ForeignBuyTransaction.User_id.Alias)
        iss.Remove(SF.FXSO.SettledPosition.DayCommission.Alias)
        iss.Remove(SF.FXSO.SettledPosition.NightCommission.Alias)
        iss.Remove(SF.FXSO.SettledPosition.LotsEndPrice.Alias)
        Return iss
    End Function


    Public Function ClientSideSettledTransactionStyle() As ISSelectArray
        Dim iss As ISSelectArray = ServerSideSettledTransaction()
        iss.Remove(SF.FXSO.SettledPosition.BuyOrSellLater.Alias)
        iss.Remove(SF.FXSO.SettledPosition.ForeignBuyTransaction.User_id.Alias)
        iss.Remove(SF.FXSO.SettledPosition.DayCommission.Alias)
        iss.Remove(SF.FXSO.SettledPosition.NightCommission.Alias)
        iss.Remove(SF.FXSO.SettledPosition.LotsEndPrice.Alias)
        Return iss
    End Function

    Public Function ServerSideSettledTransaction() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.SettledPosition.BuyOrSellLater)
        iss.Add(SF.FXSO.SettledPosition.ForeignBuyTransaction.Product)  'Product Name
        iss.Add(SF.FXSO.SettledPosition.Lots)  'Lots
        iss.Add(SF.FXSO.SettledPosition.BuyTransactionNumber)
        iss.Add(SF.FXSO.SettledPosition.ForeignBuyTransaction.Price)  'buy Price
        iss.Add(SF.FXSO.SettledPosition.SellTransactionNumber)
        iss.Add(SF.FXSO.SettledPosition.ForeignSellTransaction.Price)  'sell Price
        ' Sums the two commission parts into one column. For example, DayCommission 1.5 and
        ' NightCommission 0.5 appear as 2.0. The parts are still added separately below, so the
        ' client variants can drop them and keep the sum.
        Dim io As New ISOperator(SF.FXSO.SettledPosition.DayCommission, SF.FXSO.SettledPosition.NightCommission, OperatorType.Plus)
        iss.Add(New ISSelect(io, AliasString.CommissionAlias, SF.LW.Commission(SF.LW.L)))
        iss.Add(SF.FXSO.SettledPosition.DayCommission)  'Commission
        iss.Add(SF.FXSO.SettledPosition.NightCommission)
        iss.Add(SF.FXSO.SettledPosition.PandL)  'P and L
        iss.Add(SF.FXSO.SettledPosition.ForeignBuyTransaction.User_id)
        iss.Add(SF.FXSO.SettledPosition.LotsEndPrice)
        Return iss
    End Function
    ''' <summary>
    ''' ClientSideTodayTransaction plus the Transaction User_id column.
    ''' </summary>
    Public Function ServerSideTodayTransaction() As ISSelectArray
        Dim iss As ISSelectArray = ClientSideTodayTransaction()
        iss.Add(SF.FXSO.Transaction.User_id)
        Return iss
    End Function


    ''' <summary>
    ''' Seven Transaction columns, starting with the number and date, then product, lots, direction,
    ''' price and type.
    ''' </summary>
    Public Function ClientSideTodayTransaction() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.Transaction.TransactionNumber)
        iss.Add(SF.FXSO.Transaction.TransactionDate)
        iss.Add(SF.FXSO.Transaction.Product)
        iss.Add(SF.FXSO.Transaction.Lots)
        iss.Add(SF.FXSO.Transaction.BuyorSell)
        iss.Add(SF.FXSO.Transaction.Price)
        iss.Add(SF.FXSO.Transaction.TransactionType)
        Return iss
    End Function

    ''' <summary>
    ''' ClientSideNonSettledTransaction returns a new empty array, so the result holds only the five
    ''' columns appended here, in this order.
    ''' </summary>
    Public Function ServerSideNonSettledTransaction() As ISSelectArray
        Dim iss As ISSelectArray = ClientSideNonSettledTransaction()
        iss.Add(SF.FXSO.Transaction.User_id)
        iss.Add(SF.FXSO.Transaction.StopLossLimitNumber)
        iss.Add(SF.FXSO.Transaction.StopProfitLimitNumber)
        iss.Add(SF.FXSO.Transaction.LotsPrice)
        iss.Add(SF.FXSO.Transaction.ForeignClientUser.Agent)
        Return iss
    End Function

    ''' <summary>
    ''' Removes the BuyorSell alias from a new list.
    ''' </summary>
    Public Function ClientSideNonSettledTransactionWithoutBuyOrSell() As ISSelectArray
        Dim iss As ISSelectArray = ClientSideNonSettledTransaction()
        iss.Remove(SF.FXSO.Transaction.BuyorSell.Alias)
        Return iss
    End Function
    ''' <summary>
    ''' Today's transaction columns without BuyorSell.
    ''' </summary>
    Public Function ClientSideTodayTransactionWithoutBuyOrSell() As ISSelectArray
        Dim iss As ISSelectArray = ClientSideTodayTransaction()
        iss.Remove(SF.FXSO.Transaction.BuyorSell.Alias)
        Return iss
    End Function
    Public Function ClientSideNonSettledTransaction() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function
    Public Function GIGClientSideNonSettledTransactionStyleOnly() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function
    Public Function ServerDealerTransaction() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function

    ''' <summary>
    ''' Four columns: user, product, lots and direction.
    ''' </summary>
    Public Function DealerStyleRequestDT() As ISSelectArray
        Dim iss As New ISSelectArray
        iss.Add(SF.FXSO.Transaction.User_id)
        iss.Add(SF.FXSO.Transaction.Product)
        iss.Add(SF.FXSO.Transaction.Lots)
        iss.Add(SF.FXSO.Transaction.BuyorSell)
        Return iss
    End Function

    ''' <summary>
    ''' Takes the list from ServerDealerTransaction and removes three entries by alias:
    ''' NonSettledLots and the two stop limit numbers.
    ''' </summary>
    Public Function DealerStyleTransaction() As ISSelectArray
        Dim iss As ISSelectArray = ServerDealerTransaction()
        iss.Remove(SF.FXSO.Transaction.NonSettledLots.Alias)
        iss.Remove(SF.FXSO.Transaction.StopLossLimitNumber.Alias)
        iss.Remove(SF.FXSO.Transaction.StopProfitLimitNumber.Alias)
        Return iss
    End Function


    ''' <summary>
    ''' Returns a new, empty ISSelectArray.
    ''' </summary>
    Public Function DealerStyleInputDeal() As ISSelectArray
        Dim iss As New ISSelectArray
        Return iss
    End Function


End Module
