' Shared helpers for a trading client. They build per-product averaged position tables from open
' transaction rows, validate limit-order requests and typed lot and price input, turn server
' result codes into localized text, and offer small formatting, layout and list routines. In the
' display path, a ChangeToAverageDisplayType overload fills price, P&L and interest columns on
' each transaction row through SC.CF. ReallyChangeToAverageDisplayType then folds those rows into
' one text row per product and formats it with ChangePriceFormatInDT and ChangeDecimalFormatInDT.
' CheckLimitOrder runs an ordered chain of checks and returns the first failing code, using
' CheckRange, CheckValidPrice and CheckValidLotsNewWithoutMessage. The module itself has no
' fields; prices, groups and limits come from SC.CF and the tables passed in.
Imports SF = FXClientUDLL.SF
Imports Silverlight
Imports FXClientUDLL
Imports FXClientUDLL.InfoSys

Public Module CommonOperation


#Region "Display Need"
    ''' <summary>
    ''' Use when transactions belong to several clients. Each row's interest and price groups are
    ''' looked up from ClientDT by user id, so both group tables go in as Nothing.
    ''' </summary>
    Public Function ChangeToAverageDisplayType(ByVal NonSettledTransaction As DataTable, ByVal ClientDT As DataTable, ByVal ShowNo As Boolean, ByVal FloatCalculate As Integer) As DataTable
        Return ChangeToAverageDisplayType(NonSettledTransaction, Nothing, Nothing, ClientDT, ShowNo, FloatCalculate)
    End Function

    ''' <summary>
    ''' Use when one interest group table and one price group table apply to every row. ClientDt is
    ''' passed as Nothing, so the per-client lookup is skipped.
    ''' </summary>
    Public Function ChangeToAverageDisplayType(ByVal NonSettledTransaction As DataTable, ByVal InterestGroupDT As DataTable, ByVal GroupDT As DataTable, ByVal ShowNo As Boolean, ByVal FloatCalculate As Integer) As DataTable
        Return ChangeToAverageDisplayType(NonSettledTransaction, InterestGroupDT, GroupDT, Nothing, ShowNo, FloatCalculate)
    End Function

    ''' <summary>
    ''' Adds PandL, Pliq, Interest and NowPrice columns to the caller's table in place, fills all
    ''' but Pliq for each row, then hands the table to ReallyChangeToAverageDisplayType. The columns
    ''' are added unconditionally and DataColumnCollection.Add throws on a duplicate name, so the
    ''' table must not already contain them and cannot go through here twice. The filled columns
    ''' stay on the caller's table and are not carried into the returned summary.
    ''' </summary>
    Private Function ChangeToAverageDisplayType(ByVal NonSettledTransaction As DataTable, ByVal InterestGroupDT As DataTable, ByVal GroupDT As DataTable, ByVal ClientDt As DataTable, ByVal ShowNo As Boolean, ByVal FloatCalculate As Integer) As DataTable

        'Create four columns in the nonsettledtransaction table
        NonSettledTransaction.Columns.Add(New DataColumn(AliasString.PandL, GetType(Decimal)))
        NonSettledTransaction.Columns.Add(New DataColumn(AliasString.Pliq, GetType(String)))
        NonSettledTransaction.Columns.Add(New DataColumn(AliasString.Interest, GetType(Decimal)))
        NonSettledTransaction.Columns.Add(New DataColumn(AliasString.NowPrice, GetType(Decimal)))

        For a As Integer = 0 To NonSettledTransaction.Rows.Count - 1
            Dim dr As DataRow = NonSettledTransaction.Rows(a)

            Dim InterestGroupDT_E As DataTable = Nothing
            Dim GroupDT_E As DataTable = Nothing

            ' Without a client table, every row shares the group tables given by the caller.
            If ClientDt Is Nothing Then
                InterestGroupDT_E = InterestGroupDT
                GroupDT_E = GroupDT
            Else
                ' Linear search for the row's owner; the first match wins. If no client matches,
                ' both group tables stay Nothing and are passed that way to SC.CF.
                For b As Integer = 0 To ClientDt.Rows.Count - 1
                    If dr(SF.FXSO.Transaction.User_id.Alias) = ClientDt.Rows(b)(SF.FXSO.clientUser.User_id.Alias) Then
                        InterestGroupDT_E = SC.CF.GetInterestGroup(ClientDt.Rows(b)(SF.FXSO.clientUser.InterestGroupName.Alias))
                        GroupDT_E = SC.CF.GetGroup(ClientDt.Rows(b)(SF.FXSO.clientUser.GroupName.Alias))
                        Exit For
                    End If
                Next
            End If

            ' FloatCalculate is an Integer compared with False, which converts to 0. This branch
            ' therefore runs when FloatCalculate is 0 and uses live group prices; any other value
            ' uses the calculation prices.
            If FloatCalculate = False Then
                ' Passing Not BuyorSell asks for the opposite side's price, the side that would
                ' close the position, for the client's price group.
                dr(AliasString.NowPrice) = SC.CF.GetBuySellPrice(SC.CF.GetProductIndex(dr(SF.FXSO.Transaction.Product.Alias)), Not dr(SF.FXSO.Transaction.BuyorSell.Alias), GroupDT_E)
                dr(AliasString.PandL) = SC.CF.GetPandLFromMarket(dr, GroupDT_E)
            Else
                dr(AliasString.NowPrice) = SC.CF.GetPriceForCalculate(dr(SF.FXSO.Transaction.Product.Alias))
                dr(AliasString.PandL) = SC.CF.GetPandLDirectlyFromCalculate(dr)
            End If

            'Calculate Component
            dr(AliasString.Interest) = SC.CF.GetInterest(dr, InterestGroupDT_E)
        Next

        ' User_id and ps are left empty, so every row is aggregated and SpotPrice is DBNull in the
        ' result.
        Return ReallyChangeToAverageDisplayType(NonSettledTransaction, , , ShowNo, FloatCalculate)
    End Function

    ''' <summary>
    ''' Folds open transactions into one row per product. Each row holds the total and lot-weighted
    ''' average price for each side, the net lots and, optionally, a spot price. An empty User_id
    ''' means all users; ps is a group name, and leaving it empty leaves SpotPrice as DBNull.
    ''' FloatCalculate follows the same 0 versus non-zero rule as the caller and defaults to False,
    ''' which is 0. The input table is only read.
    ''' </summary>
    Public Function ReallyChangeToAverageDisplayType(ByVal NonSettledTransaction As DataTable, Optional ByVal User_id As String = "", Optional ByVal ps As String = "", Optional ByVal ShowNo As Boolean = False, Optional ByVal FloatCalculate As Integer = False) As DataTable
        Dim BuyLotsAlias As String = AliasString.BuyLots
        Dim BuyPriceAlias As String = AliasString.BuyPrice
        Dim SellLotsAlias As String = AliasString.SellLots
        Dim SellPriceAlias As String = AliasString.SellPrice
        Dim NowPriceAlias As String = AliasString.NowPrice
        Dim NowLotsAlias As String = AliasString.NetLots
        Dim SpotPriceAlias As String = AliasString.SpotPrice

        ' All value columns are String; the arithmetic below reads them back through late-bound
        ' conversion. The final formatting passes turn them into display text, so no numeric work
        ' may follow those passes. Only Seq is typed as Integer.
        Dim transaction As DataTable = New DataTable()
        transaction.Columns.Add(New DataColumn(SF.FXSO.Product.ProductName.Alias, GetType(String)))
        transaction.Columns.Add(New DataColumn(NowPriceAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(BuyLotsAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(BuyPriceAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(SellLotsAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(SellPriceAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(NowLotsAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(SpotPriceAlias, GetType(String)))
        transaction.Columns.Add(New DataColumn(SF.FXSO.Product.Seq.Alias, GetType(Integer)))
        Dim PriceDT As DataTable = SC.CF.GetPriceDataTable()

        '當ShowNo時，顯示所有產品
        If ShowNo Then
            ' With ShowNo, every product in the price table gets a zero row first, so products
            ' without positions still show. Their Seq is the price-table position, while products
            ' added later take GetProductIndex.
            For a As Integer = 0 To PriceDT.Rows.Count - 1
                Dim dr As DataRow = transaction.NewRow
                dr(SF.FXSO.Product.ProductName.Alias) = PriceDT.Rows(a)(SF.FXSO.Product.ProductName.Alias)
                ' Same 0 versus non-zero rule: 0 reads the source price, anything else the
                ' calculation price.
                If FloatCalculate = 0 Then
                    dr(NowPriceAlias) = SC.CF.GetPriceForSource(PriceDT.Rows(a)(SF.FXSO.Product.ProductName.Alias))
                Else
                    dr(NowPriceAlias) = SC.CF.GetPriceForCalculate(PriceDT.Rows(a)(SF.FXSO.Product.ProductName.Alias))
                End If

                dr(BuyLotsAlias) = 0
                dr(BuyPriceAlias) = 0
                dr(SellLotsAlias) = 0
                dr(SellPriceAlias) = 0
                dr(NowLotsAlias) = 0
                dr(SpotPriceAlias) = 0
                dr(SF.FXSO.Product.Seq.Alias) = a

                transaction.Rows.Add(dr)
            Next
        End If

        For b As Integer = 0 To NonSettledTransaction.Rows.Count - 1
            '有無在transaction 找到已有相同的product
            Dim BoolCurrencyFound As Boolean = False
            Dim dr As DataRow = NonSettledTransaction.Rows(b)

            ' Rows of other users and rows whose NonSettledLots is 0 are skipped. And and Or do
            ' not short-circuit, so the row's user id column is read even when User_id is empty.
            If (User_id = "" Or dr(SF.FXSO.Transaction.User_id.Alias) = User_id) And dr(SF.FXSO.Transaction.NonSettledLots.Alias) <> 0 Then
                ' Scans every summary row without Exit For, so each row whose name equals the
                ' transaction's product is updated.
                For a As Integer = 0 To transaction.Rows.Count - 1

                    Dim drb As DataRow = transaction.Rows(a)

                    If drb(SF.FXSO.Product.ProductName.Alias) = dr(SF.FXSO.Transaction.Product.Alias) Then
                        ' BuyorSell True adds to the buy side, False to the sell side.
                        If dr(SF.FXSO.Transaction.BuyorSell.Alias) Then
                            Dim NewPrice As Decimal

                            ' A side price of 0 marks a side with no lots yet, so the trade price
                            ' is taken as is.
                            If drb(BuyPriceAlias) = 0 Then
                                NewPrice = dr(SF.FXSO.Transaction.Price.Alias)
                            Else
                                ' Lot-weighted average of held and new lots. Holding 2 lots at
                                ' 1.2000 and adding 3 at 1.2100 gives (2 × 1.2000 + 3 × 1.2100) /
                                ' 5 = 6.0300 / 5 = 1.2060.
                                NewPrice = (drb(BuyLotsAlias) * drb(BuyPriceAlias) + dr(SF.FXSO.Transaction.NonSettledLots.Alias) * dr(SF.FXSO.Transaction.Price.Alias)) / (drb(BuyLotsAlias) + dr(SF.FXSO.Transaction.NonSettledLots.Alias))
                            End If

                            ' Lots are added after the average is computed, because the formula
                            ' above needs the old lot total.
                            drb(BuyLotsAlias) += dr(SF.FXSO.Transaction.NonSettledLots.Alias)
                            drb(BuyPriceAlias) = NewPrice
                        Else
                            Dim NewPrice As Decimal

                            If drb(SellPriceAlias) = 0 Then
                                NewPrice = dr(SF.FXSO.Transaction.Price.Alias)
                            Else
                                NewPrice = (drb(SellLotsAlias) * drb(SellPriceAlias) + dr(SF.FXSO.Transaction.NonSettledLots.Alias) * dr(SF.FXSO.Transaction.Price.Alias)) / (drb(SellLotsAlias) + dr(SF.FXSO.Transaction.NonSettledLots.Alias))
                            End If

                            drb(SellLotsAlias) += dr(SF.FXSO.Transaction.NonSettledLots.Alias)
                            drb(SellPriceAlias) = NewPrice

                        End If
                        ' Net lots are buy minus sell. 5 bought and 2 sold gives 3, while 1 bought
                        ' and 4 sold gives -3, a net short.
                        drb(NowLotsAlias) = drb(BuyLotsAlias) - drb(SellLotsAlias)
                        BoolCurrencyFound = True
                    End If
                Next

                'if no any product record in transaction
                If BoolCurrencyFound = False Then
                    Dim drb As DataRow = transaction.NewRow
                    drb(SF.FXSO.Product.ProductName.Alias) = dr(SF.FXSO.Transaction.Product.Alias)
                    ' Seq comes from the product index here, unlike the ShowNo rows seeded above.
                    drb(SF.FXSO.Product.Seq.Alias) = SC.CF.GetProductIndex(dr(SF.FXSO.Transaction.Product.Alias))
                    If FloatCalculate = 0 Then
                        drb(NowPriceAlias) = SC.CF.GetPriceForSource(dr(SF.FXSO.Transaction.Product.Alias))
                    Else
                        drb(NowPriceAlias) = SC.CF.GetPriceForCalculate(dr(SF.FXSO.Transaction.Product.Alias))
                    End If

                    If dr(SF.FXSO.Transaction.BuyorSell.Alias) Then
                        drb(BuyLotsAlias) = dr(SF.FXSO.Transaction.NonSettledLots.Alias)
                        drb(BuyPriceAlias) = dr(SF.FXSO.Transaction.Price.Alias)
                        drb(SellLotsAlias) = 0
                        drb(SellPriceAlias) = 0
                    Else
                        drb(BuyLotsAlias) = 0
                        drb(BuyPriceAlias) = 0
                        drb(SellLotsAlias) = dr(SF.FXSO.Transaction.NonSettledLots.Alias)
                        drb(SellPriceAlias) = dr(SF.FXSO.Transaction.Price.Alias)
                    End If
                    drb(NowLotsAlias) = drb(BuyLotsAlias) - drb(SellLotsAlias)
                    transaction.Rows.Add(drb)
                End If
            End If
        Next

        ' A spot price needs a group, so without ps it is DBNull. With ps and FloatCalculate 0,
        ' the group's price is fetched for the side given by NetLots < 0: True for a net short,
        ' False for a net of 0 or more. Otherwise the calculation price is used.
        For a As Integer = 0 To transaction.Rows.Count - 1
            With transaction
                If ps = "" Then
                    .Rows(a)(SpotPriceAlias) = DBNull.Value
                Else
                    If FloatCalculate = 0 Then
                        .Rows(a)(SpotPriceAlias) = SC.CF.GetBuySellPrice(SC.CF.GetProductIndex(.Rows(a)(SF.FXSO.Product.ProductName.Alias)), .Rows(a)(NowLotsAlias) < 0, SC.CF.GetGroup(ps))
                    Else
                        .Rows(a)(SpotPriceAlias) = SC.CF.GetPriceForCalculate(.Rows(a)(SF.FXSO.Product.ProductName.Alias))
                    End If
                End If
            End With
        Next

        ' Formatting runs last. Each pass parses the column as Decimal and writes formatted text
        ' back: prices in the product's own format, lots with one decimal, so 3 becomes 3.0.
        ' SpotPrice is left as fetched.
        ChangePriceFormatInDT(transaction, SF.FXSO.Product.ProductName.Alias, AliasString.NowPrice)
        ChangePriceFormatInDT(transaction, SF.FXSO.Product.ProductName.Alias, AliasString.BuyPrice)
        ChangePriceFormatInDT(transaction, SF.FXSO.Product.ProductName.Alias, AliasString.SellPrice)
        ChangeDecimalFormatInDT(transaction, AliasString.BuyLots, 1)
        ChangeDecimalFormatInDT(transaction, AliasString.SellLots, 1)
        ChangeDecimalFormatInDT(transaction, AliasString.NetLots, 1)

        Return transaction
    End Function

    ''' <summary>
    ''' Grid styles for the plain average view: product name, buy lots and price, and sell lots and
    ''' price, captioned from SF.LW in language SF.LW.L. Every column is built on the
    ''' clientUser.User_id expression; only the alias and caption differ. The result is whatever
    ''' GenerateTableStyles returns.
    ''' </summary>
    Public Function getAverageDisplayStyle()
        Dim sa As ISSelectArray = New ISSelectArray()
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), SF.FXSO.Product.ProductName.Alias, SF.FXSO.Product.ProductName.Caption))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.BuyLots, SF.LW.BuyLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.BuyPrice, SF.LW.BuyPrice(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.SellLots, SF.LW.SellLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.SellPrice, SF.LW.SellPrice(SF.LW.L)))
        Return sa.GenerateTableStyles
    End Function

    ''' <summary>
    ''' Margin variant: lots per side, net lots and spot price, with no average prices. These match
    ''' the NetLots and SpotPrice columns that ReallyChangeToAverageDisplayType fills when ps is
    ''' given.
    ''' </summary>
    Public Function getAverageDisplayStyleForMargin()
        Dim sa As ISSelectArray = New ISSelectArray()
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), SF.FXSO.Product.ProductName.Alias, SF.FXSO.Product.ProductName.Caption))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.BuyLots, SF.LW.BuyLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.SellLots, SF.LW.SellLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.NetLots, SF.LW.NetLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.SpotPrice, SF.LW.SpotPrice(SF.LW.L)))
        Return sa.GenerateTableStyles
    End Function

    ''' <summary>
    ''' Master report variant: adds the current price and net lots to the buy and sell columns.
    ''' </summary>
    Public Function getAverageDisplayStyleForMasterReport()
        Dim sa As ISSelectArray = New ISSelectArray()
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), SF.FXSO.Product.ProductName.Alias, SF.FXSO.Product.ProductName.Caption))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.NowPrice, SF.LW.NowPrice(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.BuyLots, SF.LW.BuyLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.BuyPrice, SF.LW.BuyPrice(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.SellLots, SF.LW.SellLots(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.SellPrice, SF.LW.SellPrice(SF.LW.L)))
        sa.Add(New ISSelect(TEX(SF.FXSO.clientUser.User_id), AliasString.NetLots, SF.LW.NetLots(SF.LW.L)))
        Return sa.GenerateTableStyles
    End Function

#End Region

#Region "Limit Order Related"
    ''' <summary>
    ''' Compares the current quote with the order's limits and returns the status: 0 means no
    ''' limit is near, 1 means within Alert of a limit, 2 means the upper limit is reached, 3 means
    ''' the lower limit is reached.
    ''' </summary>
    Public Function RefreshLimitOrder(ByVal dr As DataRow, ByVal Alert As Integer) As Integer
        Dim bs As Boolean = dr(SF.FXSO.LimitOrder.BuyorSell.Alias)
        Dim nowPrice As Decimal
        Dim cur As Integer = SC.CF.GetProductIndex(dr(SF.FXSO.LimitOrder.Product.Alias))
        ' The price is for the order's own side and for the group name stored on the row.
        nowPrice = SC.CF.GetBuySellPrice(cur, bs, dr(SF.FXSO.LimitOrder.ForeignClientUser.GroupName.Alias))
        Dim different As Integer

        Dim status As Integer = 0

        ' A DBNull limit is skipped. The upper limit is tested first and the lower limit second,
        ' so when both are set, a status from the lower test overwrites one from the upper test.
        If dr(SF.FXSO.LimitOrder.UpperLimit.Alias) IsNot DBNull.Value Then
            different = SC.CF.Different(cur, nowPrice, dr(SF.FXSO.LimitOrder.UpperLimit.Alias))
            ' Status becomes 1 when the negated difference is within Alert, and a difference of 0
            ' or more then overrides it with 2. With Alert 5, a difference of -3 gives 1, -8
            ' leaves 0, and 0 gives 2.
            If -different <= Alert Then
                status = 1
            End If

            If different >= 0 Then
                status = 2
            End If
        End If

        If dr(SF.FXSO.LimitOrder.LowerLimit.Alias) IsNot DBNull.Value Then
            different = SC.CF.Different(cur, nowPrice, dr(SF.FXSO.LimitOrder.LowerLimit.Alias))
            ' Mirror of the upper test without negation. With Alert 5, a difference of 4 gives 1,
            ' 9 changes nothing, and -2 gives 3.
            If different <= Alert Then
                status = 1
            End If

            If different <= 0 Then
                status = 3
            End If
        End If
        Return status
    End Function

    ''' <summary>
    ''' True when d lies within MaxRange of the group's market price, bounds included. Both bounds
    ''' come from AddCurrencyPoint with +MaxRange and -MaxRange, so the band is symmetric around the
    ''' market price.
    ''' </summary>
    Public Function CheckRange(ByVal cur As String, ByVal gr As String, ByVal d As Decimal, ByVal MaxRange As Integer) As Boolean
        Dim mp As Decimal = SC.CF.GetMarketPrice(SC.CF.GetProductIndex(cur), gr)

        Dim MaxPrice As Decimal = SC.CF.AddCurrencyPoint(cur, mp, MaxRange)
        Dim MinPrice As Decimal = SC.CF.AddCurrencyPoint(cur, mp, -MaxRange)

        Dim ret As Boolean = False

        If d > MaxPrice Then
            ret = False
        Else
            If d < MinPrice Then
                ret = False
            Else
                ret = True
            End If
        End If
        Return ret
    End Function


    ''' <summary>
    ''' Builds the multi-line message shown after a deal. s starts as Nothing, which &amp; treats as
    ''' empty text. On success it lists verification, number, product, price, side, lots and thanks,
    ''' one per line; otherwise it adds one failure line.
    ''' </summary>
    Public Function MakeDealResult(ByVal m As FXClientUDLL.FXMessageG.TransactionDealByDealerClient) As String
        Dim s As String

        If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.Success Then
            s = s & SF.LW.YourDealHasBeenVerified(SF.LW.L) & ControlChars.NewLine
            s = s & SF.LW.TransactionNumber(SF.LW.L) & SF.LW.M & m.TransactionNumber.ToString & ControlChars.NewLine
            s = s & SF.LW.Product(SF.LW.L) & SF.LW.M & m.Product & ControlChars.NewLine
            s = s & SF.LW.DealPrice(SF.LW.L) & SF.LW.M & m.Price.ToString & ControlChars.NewLine
            If m.BuyOrSell = True Then
                s = s & SF.LW.BuyIn(SF.LW.L) & ControlChars.NewLine
            Else
                s = s & SF.LW.SellOut(SF.LW.L) & ControlChars.NewLine
            End If
            s = s & SF.LW.Lots(SF.LW.L) & m.Lots.ToString & ControlChars.NewLine
            s = s & SF.LW.ThankYou(SF.LW.L) & ControlChars.NewLine
        Else
            ' Independent Ifs map each result code to its text. A code not listed leaves sFail as
            ' Nothing, so the failure line ends right after the separator.
            Dim sFail As String
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.DealRejected Then sFail = SF.LW.DealRejected(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.OverSafe Then sFail = SF.LW.OverSafeFromLastDeal(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.LargeDifferentFromCurrentPrice Then sFail = SF.LW.LargeDifferentFromCurrentPrice(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.NotEnoughMargin Then sFail = SF.LW.NotEnoughMargin(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.DealStop Then sFail = SF.LW.DealStop(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.TradingLimitExcess Then sFail = SF.LW.TradingLimitExcess(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.Unknown Then sFail = SF.LW.Unknown(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.NotEnoughMarginInLimitOrder Then sFail = SF.LW.NotEnoughMarginInLimitOrder(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.TradingLimitExcessInLimitOrder Then sFail = SF.LW.TradingLimitExcessInLimitOrder(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.AccountLock Then sFail = SF.LW.AccountLock(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.NotEnoughLotsForPliq Then sFail = SF.LW.NotEnoughLotsForPliq(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.PriceInconsistent Then sFail = SF.LW.PriceInconsistent(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.ProductNotAvaliable Then sFail = SF.LW.ProductNotAvaliable(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.LotsIncorrectWithMultiplier Then sFail = SF.LW.LotsIncorrectWithMultiplier(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.LotsIncorrectWithMaxLots Then sFail = SF.LW.LotsIncorrectWithMaxLots(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.LotsIncorrectWithMinLots Then sFail = SF.LW.LotsIncorrectWithMinLots(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.UserNotFound Then sFail = SF.LW.UserNotFound(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.OtherRequestIsWaiting Then sFail = SF.LW.OtherRequestIsWaiting(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.TransactionTypeWrong Then sFail = SF.LW.TransactionTypeWrong(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.GroupPositionLockNotAllow Then sFail = SF.LW.GroupPositionLockNotAllow(SF.LW.L)
            If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.ProductPositionLockNotAllow Then sFail = SF.LW.ProductPositionLockNotAllow(SF.LW.L)
            s = s & SF.LW.DealFail(SF.LW.L) & SF.LW.M & sFail & ControlChars.NewLine
        End If
        Return s
    End Function

    ''' <summary>
    ''' Validates a new, edit or delete limit-order request and returns the first failing
    ''' LimitOrderReturn code, or Success. It sets clientdr to the client's row, LimitOrderDrIndex
    ''' to the stored order's row and PliqTransactionRowIndex to the linked transaction's row or -1.
    ''' An early return leaves the later outputs unset, so callers should read them only after
    ''' Success.
    ''' </summary>
    Public Function CheckLimitOrder(ByVal LimitOrderDT As DataTable, ByVal ClientDT As DataTable, ByVal NonSettledTransactionDT As DataTable, ByVal byDealer As Boolean, ByVal NewStopEdit As Integer, _
                                           ByRef clientdr As DataRow, ByRef LimitOrderDrIndex As Integer, ByRef PliqTransactionRowIndex As Integer, ByVal LO As FXClientUDLL.LimitOrder) As FXClientUDLL.FXMessageG.LimitOrderReturn
        Dim CheckStatus As Boolean = False
        Dim ClientGroup As String
        Dim drf As DataRow

        Dim pi As Integer
        Dim UpperDiff As Integer
        Dim LowerDiff As Integer
        Dim nowprice As Decimal
        Dim StopDiff As Integer
        Dim upperdifference, lowerdifference As Decimal

        Dim BoolPliqTransactionFound As Boolean = False
        ' An order without PliqTransactionNumber is a normal limit. With one, it is a stop limit
        ' tied to an open transaction, and several checks below branch on this.
        Dim NormalLimit As Boolean = LO.PliqTransactionNumber.InputString Is Nothing

        ' Reset so the caller sees -1 unless the linked transaction is found later.
        PliqTransactionRowIndex = -1

        ' NewStopEdit 0 or 1 is a new order, whose number must be 0. Any other value looks the
        ' number up, and 2 marks an edit.
        If NewStopEdit = 0 Or NewStopEdit = 1 Then
            'Stop The number should be zero
            If LO.LimitOrderNumber.InputString <> 0 Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LimitOrderNumberShouldBeZero
        Else
            'Stop The number should exist
            CheckStatus = False
            ' No Exit For: if several rows share the number, the last one supplies drf and
            ' LimitOrderDrIndex. drf is set only on this branch and is read again only in the
            ' NewStopEdit = 2 checks, which are reached only through this branch.
            For i As Integer = 0 To LimitOrderDT.Rows.Count - 1
                If LO.LimitOrderNumber.InputString = LimitOrderDT.Rows(i)(LO.LimitOrderNumber.Alias) Then
                    drf = LimitOrderDT.Rows(i)
                    LimitOrderDrIndex = i
                    CheckStatus = True
                    'Edit/Delete 不可以 Normal Limit Change to Stop Limit 及 Stop Limit Change to Normal Limit
                    If drf(LO.PliqTransactionNumber.Alias) Is DBNull.Value Then
                        If Not NormalLimit Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.NormalLimitCannotChangeToStopLimit
                    Else
                        If NormalLimit Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitCannotChangeToNormalLimit
                    End If
                End If
            Next
            If CheckStatus = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LimitOrderNumberNotFound
        End If


        'User name should be exist
        CheckStatus = False
        ' The client's group, found here, drives every group permission and accept-range lookup
        ' below. The first matching user id wins.
        For i As Integer = 0 To ClientDT.Rows.Count - 1
            If ClientDT.Rows(i)(SF.FXSO.clientUser.User_id.Alias) = LO.User_id.InputString Then
                clientdr = ClientDT.Rows(i)
                ClientGroup = ClientDT.Rows(i)(SF.FXSO.clientUser.GroupName.Alias)
                CheckStatus = True
                Exit For
            End If
        Next
        If CheckStatus = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.UserNotExist

        'Product should be exist
        pi = SC.CF.GetProductIndex(LO.Product.InputString)
        ' GetProductIndex returns -1 for an unknown product. The checks that follow run in order:
        ' product deal flags first, then the system, product and group limit-order switches.
        If pi = -1 Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotExist
        If SC.CF.GetProductAllowDeal(LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowLimitOrder
        If SC.CF.GetProductBackOfficeAllowDeal(LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowLimitOrder
        If SC.CF.LimitOrderAvaliable = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowLimitOrder
        If SC.CF.GetProductAllowLimitOrder(LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowLimitOrder
        If SC.CF.GetGroupAllowLimitOrder(ClientGroup, pi) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowLimitOrder

        ' Stop-profit or stop-loss prices make the order advanced, which needs its own system,
        ' product and group permission.
        If Not (LO.StopProfitLimit.InputString Is Nothing) Or Not (LO.StopLossLimit.InputString Is Nothing) Then
            If SC.CF.AdvanceLimitOrderAvaliable = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowAdvancedLimitOrder
            If SC.CF.GetProductAllowAdvancedLimitOrder(LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowAdvancedLimitOrder
            If SC.CF.GetGroupAllowAdvancedLimitOrder(ClientGroup, pi) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowAdvancedLimitOrder
        End If

        ' UpperDiff is the widest distance any entered price may be from the market. LowerDiff is
        ' the nearest a limit may sit to the current price, and StopDiff the nearest a stop profit
        ' or stop loss may sit to its limit. All three are per group and product and are applied
        ' through AddCurrencyPoint.
        UpperDiff = SC.CF.GetGroupLimitOrderMaxAcceptRange(ClientGroup, pi)
        LowerDiff = SC.CF.GetGroupLimitOrderMinAcceptRange(ClientGroup, pi)
        StopDiff = SC.CF.GetGroupStopLimitAcceptRange(ClientGroup, pi)

        ' The type must parse to a known enum value before the type-dependent checks below.
        If Not LO.LimitOrderType.EnumInputStringExist Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LimitOrderTypeInvalid

        'UPPER/LOWER LIMIT Should Exist
        If LO.UpperLimit.InputString Is Nothing And LO.LowerLimit.InputString Is Nothing Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitOrLowerLimitMustHaveValue

        ' Both limits together form a range order, which may carry no stop profit or stop loss.
        ' This also means at most one limit's band reaches the stop checks below.
        If Not (LO.UpperLimit.InputString Is Nothing) And Not (LO.LowerLimit.InputString Is Nothing) Then
            If Not (LO.StopProfitLimit.InputString Is Nothing) Or Not (LO.StopLossLimit.InputString Is Nothing) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.UpperAndLowerLimitDontHaveStopLossOrStopProfit
        End If


        'STOP LOSS/ STOP PROFIT
        If Not (LO.StopProfitLimit.InputString Is Nothing) Or Not (LO.StopLossLimit.InputString Is Nothing) Then
            If LO.LimitOrderType.EnumValue = FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus.PliqLimitOrder Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossOrStopProfitCannotBePliqLimitOrder
        End If

        ' A stop limit must point at an existing open transaction on the opposite side, carry one
        ' limit only, have no stop profit or loss, and use the PliqLimitOrder type. A normal limit
        ' must not use that type.
        If Not NormalLimit Then

            'Check PliqTransactionNumber exist
            For i As Integer = 0 To NonSettledTransactionDT.Rows.Count - 1
                If NonSettledTransactionDT.Rows(i)(SF.FXSO.Transaction.TransactionNumber.Alias) = LO.PliqTransactionNumber.InputString Then
                    PliqTransactionRowIndex = i
                    BoolPliqTransactionFound = True
                End If
            Next

            If BoolPliqTransactionFound = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.PliqTransactionNumberNotFound
            ' Equal sides are rejected: the order must trade against the linked transaction's
            ' side.
            If NonSettledTransactionDT.Rows(PliqTransactionRowIndex)(SF.FXSO.Transaction.BuyorSell.Alias) = LO.BuyorSell.Value Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.PliqBuyorSellError

            ' UPPER LIMIT AND LOWER LIMIT SHOULD NOT BOTH EXIST
            If Not (LO.UpperLimit.InputString Is Nothing) And Not (LO.LowerLimit.InputString Is Nothing) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitOnlyHasUpperOrLower

            'STOP PROFIT/ STOP LOSS Should Not Exist
            If Not (LO.StopProfitLimit.InputString Is Nothing) Or Not (LO.StopLossLimit.InputString Is Nothing) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitDontHaveStopLossOrStopProfit

            'Only can be Pliq Limit Order
            If LO.LimitOrderType.EnumValue <> FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus.PliqLimitOrder Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitOnlySupportPliqLimitOrderType
        Else
            'Normal Limit cannot be Pliq Limit Order
            If LO.LimitOrderType.EnumValue = FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus.PliqLimitOrder Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.NormalLimitDontSupportPliqLimitOrderType
        End If

        '-------NewStopEdit = 2 : edit
        If NewStopEdit = 2 Then
            ' When editing a stop limit, only the side that was set before may be given. An upper
            ' limit sent to an order stored with only a lower one is refused, and the reverse.
            If Not NormalLimit Then
                If Not (LO.UpperLimit.InputString Is Nothing) And drf(LO.UpperLimit.Alias) Is DBNull.Value Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.MustEditUpperLimitOnly
                If Not (LO.LowerLimit.InputString Is Nothing) And drf(LO.LowerLimit.Alias) Is DBNull.Value Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.MustEditLowerLimitOnly
                If Not (LO.UpperLimit.InputString Is Nothing) And Not (LO.LowerLimit.InputString Is Nothing) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitOnlyHasUpperOrLower
                If Not (LO.StopProfitLimit.InputString Is Nothing) Or Not (LO.StopLossLimit.InputString Is Nothing) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitDontHaveStopLossOrStopProfit
            End If
        End If

        ' lowerprice is the current price moved up by LowerDiff, and upperprice is the current
        ' price moved down by it. An upper limit must therefore sit at least LowerDiff above the
        ' market, and a lower limit at least LowerDiff below. Dealer requests skip these closeness
        ' checks but not the far checks.
        nowprice = SC.CF.GetBuySellPrice(SC.CF.GetProductIndex(LO.Product.InputString), LO.BuyorSell.Value, ClientGroup)
        Dim lowerprice As Decimal = SC.CF.AddCurrencyPoint(LO.Product.InputString, nowprice, LowerDiff)
        Dim upperprice As Decimal = SC.CF.AddCurrencyPoint(LO.Product.InputString, nowprice, -LowerDiff)

        'Upper Limit
        If Not (LO.UpperLimit.InputString Is Nothing) Then
            If CheckValidPrice(LO.UpperLimit.InputString, LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitMustNumber

            ' The far check uses UpperDiff for every price kind, limits and stops alike, measured
            ' from the market price, not from the limit.
            If CheckRange(LO.Product.InputString, ClientGroup, LO.UpperLimit.InputString, UpperDiff) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitTooFarFromMarket
            If LO.UpperLimit.InputString < CDec(lowerprice) And byDealer = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitTooCloseFromMarket

            'calculate
            upperdifference = SC.CF.AddCurrencyPoint(LO.Product.InputString, LO.UpperLimit.InputString, StopDiff)
            lowerdifference = SC.CF.AddCurrencyPoint(LO.Product.InputString, LO.UpperLimit.InputString, -StopDiff)

        End If

        'Lower Limit
        If Not (LO.LowerLimit.InputString Is Nothing) Then
            If CheckValidPrice(LO.LowerLimit.InputString, LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LowerLimitMustNumber

            If CheckRange(LO.Product.InputString, ClientGroup, LO.LowerLimit.InputString, UpperDiff) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LowerLimitTooFarFromMarket
            If LO.LowerLimit.InputString > CDec(upperprice) And byDealer = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LowerLimitTooCloseFromMarket

            'calculate
            upperdifference = SC.CF.AddCurrencyPoint(LO.Product.InputString, LO.LowerLimit.InputString, StopDiff)
            lowerdifference = SC.CF.AddCurrencyPoint(LO.Product.InputString, LO.LowerLimit.InputString, -StopDiff)

        End If

        'Stop Profit
        If Not (LO.StopProfitLimit.InputString Is Nothing) Then
            If CheckValidPrice(LO.StopProfitLimit.InputString, LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitMustNumber
            If CheckRange(LO.Product.InputString, ClientGroup, LO.StopProfitLimit.InputString, UpperDiff) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitTooFarFromLimit
            If LO.BuyorSell.Value Then
                If LO.StopProfitLimit.InputString < CDec(upperdifference) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitTooCloseFromLimit
            Else
                If LO.StopProfitLimit.InputString > CDec(lowerdifference) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitTooCloseFromLimit
            End If
        End If

        'Stop Loss
        If Not (LO.StopLossLimit.InputString Is Nothing) Then
            If CheckValidPrice(LO.StopLossLimit.InputString, LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossMustNumber
            If CheckRange(LO.Product.InputString, ClientGroup, LO.StopLossLimit.InputString, UpperDiff) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossTooFarFromLimit
            If LO.BuyorSell.Value Then
                If LO.StopLossLimit.InputString > CDec(lowerdifference) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossTooCloseFromLimit
            Else
                If LO.StopLossLimit.InputString < CDec(upperdifference) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossTooCloseFromLimit
            End If
        End If

        'Lots
        If Not CheckValidLotsNewWithoutMessage(LO.Lots.InputString, clientdr, pi) Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.LotsNumberNotValid

        'Reach Status
        If Not LO.ReachStatus.EnumInputStringExist Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ReachStatusNotExist
        ' A request may not arrive already in a final state: deleted, failed, reached or cancelled
        ' by an operator.
        If LO.ReachStatus.EnumValue = FXClientUDLL.ISEnumReachStatus.ReachStatus.Deleted Or LO.ReachStatus.EnumValue = FXClientUDLL.ISEnumReachStatus.ReachStatus.Fail Or LO.ReachStatus.EnumValue = FXClientUDLL.ISEnumReachStatus.ReachStatus.Reached Or LO.ReachStatus.EnumValue = FXClientUDLL.ISEnumReachStatus.ReachStatus.CancelByOperator Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ReachStatusInvalid

        'Duration
        If Not LO.Duration.EnumInputStringExist Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.DurationInvalid
        ' Only one-day and one-week durations need extra switches; other valid durations pass
        ' straight to Success.
        If LO.Duration.EnumValue = FXClientUDLL.ISEnumDuration.Duration.OneDay Then
            If SC.CF.OneDayLimitOrderAvaliable = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowOneDayLimitOrder
            If SC.CF.GetProductAllowOneDayLimitOrder(LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowOneDayLimitOrder
            If SC.CF.GetGroupAllowOneDayLimitOrder(ClientGroup, pi) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowOneDayLimitOrder
        End If

        If LO.Duration.EnumValue = FXClientUDLL.ISEnumDuration.Duration.OneWeek Then
            If SC.CF.OneWeekLimitOrderAvaliable = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowOneWeekLimitOrder
            If SC.CF.GetProductAllowOneWeekLimitOrder(LO.Product.InputString) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowOneWeekLimitOrder
            If SC.CF.GetGroupAllowOneWeekLimitOrder(ClientGroup, pi) = False Then Return FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowOneWeekLimitOrder
        End If

        Return FXClientUDLL.FXMessageG.LimitOrderReturn.Success

    End Function

#End Region

#Region "Check Lots, Price"
    ''' <summary>
    ''' Checks typed lot text, shows a message box on the first problem and returns False; True
    ''' means every check passed. Rules in order: numeric with no comma, at most one decimal place,
    ''' no redundant leading zeros, above 0. When limit is not 0, it must also be no larger than
    ''' limit and a multiple of the client's lot multiplier for product 0. t must not be Nothing,
    ''' since And evaluates IndexOf even when IsNumeric fails.
    ''' </summary>
    Public Function CheckValidLots(ByVal t As String, ByVal limit As Decimal, ByVal ItemString As String, Optional ByVal UserName As String = "") As Boolean
        If IsNumeric(t) And t.IndexOf(",") = -1 Then
            ' One decimal place at most: 2.5 × 10 = 25 rounds to itself, while 1.25 × 10 = 12.5
            ' does not.
            If Math.Round(CDec(t) * CDec(10)) = CDec(t) * CDec(10) Then
                ' Leading zeros are refused. 01.5 trims to 1.5 and 00.5 trims to 0.5, both
                ' differing from the input, while 0.5 is kept as is.
                If CutZeroIfFollowNotDot(t.Trim) = t.Trim Then
                    If CDec(t) > 0 Then
                        If limit <> 0 Then
                            If CDec(t) > limit Then
                                ShowMsgBox(ItemString & SF.LW.LotShouldNotBeLargerThan(SF.LW.L) & limit.ToString("0.0") & "!")
                                Return False
                            Else
                                ' Multiple test with multiplier 0.5: 2.5 / 0.5 = 5 equals its
                                ' ceiling and passes, while 2.3 / 0.5 = 4.6 does not.
                                If CDec(t) / CDec(SC.CF.GetClientLotsMultiplier(0, UserName)) <> Math.Ceiling(CDec(t) / CDec(SC.CF.GetClientLotsMultiplier(0, UserName))) Then
                                    ShowMsgBox(ItemString & SF.LW.LotShouldbeTheMultiplierOf1(SF.LW.L) & SC.CF.GetClientLotsMultiplier(0, UserName).ToString & SF.LW.LotShouldbeTheMultiplierOf2(SF.LW.L))
                                    Return False
                                End If
                            End If
                        End If
                    Else
                        ShowMsgBox(ItemString & SF.LW.LotShouldBePositiveNumber(SF.LW.L))
                        Return False
                    End If
                Else
                    ShowMsgBox(ItemString & SF.LW.LotNumberInputIncorrectly(SF.LW.L))
                    Return False
                End If
            Else
                ShowMsgBox(ItemString & SF.LW.LotNumberInputIncorrectly(SF.LW.L))
                Return False
            End If
        Else
            ShowMsgBox(ItemString & SF.LW.LotShouldbeNumeric(SF.LW.L))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Like CheckValidLots, but the group's minimum lots replaces the positive check. When limit is
    ''' set, the client's max lots also applies. The product index is fixed at 0. An empty UserName
    ''' uses an empty group name, though GetClientDR is still called with it. With limit 0, only the
    ''' format and minimum checks apply.
    ''' </summary>
    Public Function CheckValidLotsNew(ByVal t As String, ByVal limit As Decimal, ByVal ItemString As String, Optional ByVal UserName As String = "") As Boolean
        Dim clientdr As DataRow = SC.CF.GetClientDR(UserName)
        Dim group As String

        If UserName = "" Then
            group = ""
        Else
            ' The group comes from the client's row, so a non-empty name needs GetClientDR to have
            ' returned a row.
            group = clientdr(SF.FXSO.clientUser.GroupName.Alias)
        End If

        Dim pi As Integer = 0

        If IsNumeric(t) And t.IndexOf(",") = -1 Then
            If Math.Round(CDec(t) * CDec(10)) = CDec(t) * CDec(10) Then
                If CutZeroIfFollowNotDot(t.Trim) = t.Trim Then
                    If CDec(t) >= SC.CF.GetGroupMinLotsPerDeal(group, pi) Then

                        If limit <> 0 Then
                            'NEW LIMIT ORDER
                            If CDec(t) > limit Then
                                ShowMsgBox(ItemString & SF.LW.LotShouldNotBeLargerThan(SF.LW.L) & limit.ToString("0.0") & "!")
                                Return False
                            Else
                                'OLD LOTS
                                If CDec(t) <= SC.CF.GetClientMaxLots(pi, UserName) Then

                                    If CDec(t) / CDec(SC.CF.GetClientLotsMultiplier(pi, UserName)) <> Math.Ceiling(CDec(t) / CDec(SC.CF.GetClientLotsMultiplier(pi, UserName))) Then
                                        ShowMsgBox(ItemString & SF.LW.LotShouldbeTheMultiplierOf1(SF.LW.L) & SC.CF.GetClientLotsMultiplier(pi, UserName).ToString & SF.LW.LotShouldbeTheMultiplierOf2(SF.LW.L))
                                        Return False
                                    End If
                                Else
                                    ShowMsgBox(ItemString & SF.LW.LotShouldNotBeLargerThan(SF.LW.L) & SC.CF.GetClientMaxLots(pi, UserName).ToString("0.0") & "!")
                                    Return False
                                End If
                            End If
                        End If
                    Else
                        ShowMsgBox(ItemString & SF.LW.LotShouldBeLargerThan(SF.LW.L) & SC.CF.GetGroupMinLotsPerDeal(group, pi).ToString("0.0") & "!")
                        Return False
                    End If
                Else
                    ShowMsgBox(ItemString & SF.LW.LotNumberInputIncorrectly(SF.LW.L))
                    Return False
                End If
            Else
                ShowMsgBox(ItemString & SF.LW.LotNumberInputIncorrectly(SF.LW.L))
                Return False
            End If
        Else
            ShowMsgBox(ItemString & SF.LW.LotShouldbeNumeric(SF.LW.L))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Silent version used by CheckLimitOrder. It runs the same format and minimum checks, then
    ''' always applies the client's max lots and lot multiplier for product pi, with no outer limit.
    ''' clientdr must hold the group name and user id columns.
    ''' </summary>
    Public Function CheckValidLotsNewWithoutMessage(ByVal t As String, ByVal clientdr As DataRow, ByVal pi As Integer) As Boolean
        Dim group As String = clientdr(SF.FXSO.clientUser.GroupName.Alias)
        If IsNumeric(t) And t.IndexOf(",") = -1 Then
            If Math.Round(CDec(t) * CDec(10)) = CDec(t) * CDec(10) Then
                If CutZeroIfFollowNotDot(t.Trim) = t.Trim Then
                    If CDec(t) >= SC.CF.GetGroupMinLotsPerDeal(group, pi) Then
                        If CDec(t) <= SC.CF.GetClientMaxLots(pi, clientdr(SF.FXSO.clientUser.User_id.Alias)) Then
                            If CDec(t) / CDec(SC.CF.GetClientLotsMultiplier(pi, clientdr(SF.FXSO.clientUser.User_id.Alias))) <> Math.Ceiling(CDec(t) / CDec(SC.CF.GetClientLotsMultiplier(pi, clientdr(SF.FXSO.clientUser.User_id.Alias)))) Then
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Price text must be numeric without commas, have no more decimals than the product's
    ''' DigitNum, and be above 0. a is 10 to that power: with DigitNum 4, a is 10000, so 1.2345
    ''' passes while 1.23456 gives 12345.6 and is refused.
    ''' </summary>
    Public Function CheckValidPrice(ByVal t As String, ByVal cur As String, ByVal ItemString As String) As Boolean
        Dim a As Integer = Math.Pow(10, SC.CF.DigitNum(SC.CF.GetProductIndex(cur)))
        If IsNumeric(t) And t.IndexOf(",") = -1 Then
            If Math.Round(CDec(t) * CDec(a)) = CDec(t) * CDec(a) Then
                ' The empty branch means a positive price falls through to True.
                If CDec(t) > 0 Then
                Else
                    ShowMsgBox(ItemString & SF.LW.PriceShouldBePositiveNumber(SF.LW.L))
                    Return False
                End If
            Else
                ShowMsgBox(ItemString & SF.LW.PriceNumberInputIncorrectly(SF.LW.L))
                Return False
            End If
        Else
            ShowMsgBox(ItemString & SF.LW.PriceShouldbeNumeric(SF.LW.L))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same rules as the overload above, but returns False without any message, for use from
    ''' CheckLimitOrder.
    ''' </summary>
    Public Function CheckValidPrice(ByVal t As String, ByVal cur As String) As Boolean
        Dim a As Integer = Math.Pow(10, SC.CF.DigitNum(SC.CF.GetProductIndex(cur)))
        If IsNumeric(t) And t.IndexOf(",") = -1 Then
            If Math.Round(CDec(t) * CDec(a)) = CDec(t) * CDec(a) Then
                If CDec(t) > 0 Then
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Drops leading zeros unless the zero sits directly before a dot, so at most one zero is kept
    ''' ahead of the decimal point. 007 gives 7, 00.5 gives 0.5, and 0.5 stays. A lone 0 runs the
    ''' loop to the end and returns empty text. The lot checks compare the result with the trimmed
    ''' input to refuse padded numbers.
    ''' </summary>
    Public Function CutZeroIfFollowNotDot(ByVal a As String) As String
        Dim b As Integer
        For b = 0 To a.Length - 1
            If a.Chars(b) = "0" Then
                If b + 1 <= a.Length - 1 Then
                    If a.Chars(b + 1) = "." Then
                        Exit For
                    End If
                End If
            Else
                Exit For
            End If
        Next
        Return a.Substring(b, a.Length - b)
    End Function
#End Region

#Region "Utility"
    ''' <summary>
    ''' Account balance: previous balance plus P&amp;L and money in, minus money out, plus net
    ''' adjustment, minus day and night commission. For 1000, 50, 200, 100, 10, 5 and 3 that is 1000
    ''' + 50 + 200 - 100 + 10 - 5 - 3 = 1152.
    ''' </summary>
    Public Function GetBalance(ByVal dr As DataRow) As Decimal
        With SF.FXSO.clientUser
            Return dr(.PreBalance.Alias) + dr(.PandL.Alias) + dr(.InDeposit.Alias) - dr(.OutDeposit.Alias) + dr(.NetAdjust.Alias) - dr(.DayCommissionValue.Alias) - dr(.NightCommissionValue.Alias)
        End With
    End Function


    ''' <summary>
    ''' Rewrites a price column as text in each row's product format. Each value is read back as
    ''' Decimal first, so the column must accept strings and hold convertible values. Running it
    ''' twice on one column reparses its own formatted output.
    ''' </summary>
    Public Sub ChangePriceFormatInDT(ByVal dt As DataTable, ByVal productalias As String, ByVal pricealias As String)
        Dim d As Decimal
        For i As Integer = 0 To dt.Rows.Count - 1
            d = CType(dt.Rows(i)(pricealias), Decimal)
            dt.Rows(i)(pricealias) = d.ToString(SC.CF.CurrencyFormat(dt.Rows(i)(productalias)))
        Next
    End Sub

    ''' <summary>
    ''' Same pass for a plain number column with d decimal places, using DecimalFormat.
    ''' </summary>
    Public Sub ChangeDecimalFormatInDT(ByVal dt As DataTable, ByVal fieldalias As String, ByVal d As Integer)
        Dim dm As Decimal
        For i As Integer = 0 To dt.Rows.Count - 1
            dm = CType(dt.Rows(i)(fieldalias), Decimal)
            dt.Rows(i)(fieldalias) = dm.ToString(DecimalFormat(d))
        Next
    End Sub

    ''' <summary>
    ''' Builds a fixed-decimal pattern: e = 1 gives 0.0 and e = 3 gives 0.000.
    ''' </summary>
    Public Function DecimalFormat(ByVal e As Integer) As String
        Dim a As Integer
        Dim s As String = "0."
        For a = 0 To e - 1
            s = s & "0"
        Next
        Return s
    End Function

    'ISExpression
    Public Function TEX(ByVal f As ISField) As ISExpression
        Return New ISExpression(f)
    End Function

    Public Function TEX(ByVal f As ISViewField) As ISExpression
        Return New ISExpression(f)
    End Function

    ''' <summary>
    ''' A summing select whose alias is the field's alias prefixed with S, so Lots becomes SLots.
    ''' SumFieldAlias returns the same name for reading the result.
    ''' </summary>
    Public Function SumField(ByVal s As ISField) As ISSelect
        Return New ISSelect(New ISSum(CommonOperation.TEX(s)), "S" & s.Alias, s.Caption)
    End Function

    Public Function SumFieldAlias(ByVal s As ISField) As String
        Return "S" & s.Alias
    End Function

    ''' <summary>
    ''' Fills a combo box with lot choices from the client's multiplier up to f, stepping by the
    ''' multiplier. From the ninth step on, once the running value lands on a whole number, the step
    ''' becomes 1. f itself is appended if it is not already last. With multiplier 0.5 and f 7.2,
    ''' the list is 0.5 to 4.5 in halves, then 5.0, 6.0, 7.0 and 7.2. If the multiplier exceeds f,
    ''' nothing is added.
    ''' </summary>
    Public Sub AddLots(ByVal f As Decimal, ByVal cb As System.Windows.Controls.ComboBox, ByVal GIGFromOne As Boolean, Optional ByVal username As String = "")
        Dim i As Integer = 0
        Dim LotsMulti As Decimal
        Dim LotsInc As Decimal

        LotsMulti = SC.CF.GetClientLotsMultiplier(0, username)
        LotsInc = LotsMulti

        cb.Items.Clear()

        'add first 8 number
        While LotsMulti <= f
            cb.Items.Add(LotsMulti.ToString("0.0"))
            LotsMulti = LotsMulti + LotsInc
            If i >= 8 Then
                If Math.Round(LotsMulti) = LotsMulti Then LotsInc = 1
            End If
            i = i + 1
        End While

        'add last item with max item
        If cb.Items.Count > 0 Then
            ' Items are text in 0.0 form, so the comparison is between formatted strings.
            If cb.Items.Item(cb.Items.Count - 1) <> f.ToString("0.0") Then cb.Items.Add(f.ToString("0.0"))
        End If

    End Sub

    ''' <summary>
    ''' Same stepping as AddLots, but it starts at the client's minimum lots and stops at Max.
    ''' </summary>
    Public Sub AddLotsNew(ByVal cb As System.Windows.Controls.ComboBox, ByVal Max As Decimal, Optional ByVal username As String = "")
        Dim i As Integer = 0
        Dim LotsMulti As Decimal
        Dim LotsInc As Decimal
        Dim clientdr As DataRow = SC.CF.GetClientDR(username)

        ' Starts at the client's minimum lots for product 0 but still steps by the multiplier.
        ' With minimum 1.0, multiplier 0.5 and Max 3.0, the list is 1.0, 1.5, 2.0, 2.5, 3.0, and
        ' nothing is appended because 3.0 is already last.
        LotsMulti = SC.CF.GetMinLots(0, username)
        LotsInc = SC.CF.GetClientLotsMultiplier(0, username)
        Dim MaxLots As Decimal = Max

        cb.Items.Clear()
        'add first 8 number
        While LotsMulti <= MaxLots
            cb.Items.Add(LotsMulti.ToString("0.0"))
            LotsMulti = LotsMulti + LotsInc
            If i >= 8 Then
                If Math.Round(LotsMulti) = LotsMulti Then LotsInc = 1
            End If
            i = i + 1
        End While
        'add last item with max item
        If cb.Items.Count > 0 Then
            If cb.Items.Item(cb.Items.Count - 1) <> MaxLots.ToString("0.0") Then cb.Items.Add(MaxLots.ToString("0.0"))
        End If
    End Sub

    ''' <summary>
    ''' Returns f when it is a whole multiple of the default client's lot multiplier for product 0,
    ''' otherwise the multiplier itself. With multiplier 0.5, 2.5 stays 2.5 and 2.3 becomes 0.5.
    ''' </summary>
    Public Function ForSettingIfNotMultiplierThenMultipiler(ByVal f As Decimal) As Decimal
        Dim LotsMulti As Decimal
        LotsMulti = SC.CF.GetClientLotsMultiplier(0, "")

        If f / LotsMulti <> Math.Ceiling(f / LotsMulti) Then
            Return LotsMulti
        Else
            Return f
        End If
    End Function

    Public Sub ShowMsgBox(ByVal s As String)
        Helper.MessageBox.Show(s)
    End Sub

    ''' <summary>
    ''' Shows each error, indexed from 1 to Size, in its own message box and returns True if at
    ''' least one was shown.
    ''' </summary>
    Public Function ListError(ByVal e As ISError) As Boolean
        Dim i As Integer
        Dim x As Boolean = False
        For i = 1 To e.Size
            ShowMsgBox(e.ToUserMessage(e.ErrorMessage(i), e.ErrorCode(i)))
            x = True
        Next
        Return x
    End Function

    ''' <summary>
    ''' Same, but an empty error list shows noerror and returns False.
    ''' </summary>
    Public Function ListError(ByVal e As ISError, ByVal noerror As String) As Boolean
        Dim i As Integer
        If e.Size = 0 Then
            ShowMsgBox(noerror)
            Return False
        Else
            For i = 1 To e.Size
                ShowMsgBox(e.ToUserMessage(e.ErrorMessage(i), e.ErrorCode(i)))
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' Centre of a box at loc with size s. CInt rounds half to even, so a width of 101 adds 50, not
    ''' 51. GetLocation subtracts the same amount, so the two invert each other exactly.
    ''' </summary>
    Public Function GetCenterPoint(ByVal loc As System.Windows.Point, ByVal s As System.Windows.Size) As System.Windows.Point

        Return New Windows.Point With {.X = loc.X + CInt(s.Width / 2), .Y = loc.Y + CInt(s.Height / 2)}
    End Function

    Public Function GetLocation(ByVal center As System.Windows.Point, ByVal s As System.Windows.Size) As System.Windows.Point
        Return New Windows.Point With {.X = center.X - CInt(s.Width / 2), .Y = center.Y - CInt(s.Height / 2)}
    End Function

    ''' <summary>
    ''' Clamps negative coordinates to 0. Point is a structure passed by value, so only the returned
    ''' copy changes.
    ''' </summary>
    Public Function NoNegativeLocation(ByVal p As System.Windows.Point) As System.Windows.Point
        If p.X < 0 Then p.X = 0
        If p.Y <= 0 Then p.Y = 0
        Return p
    End Function


    ''' <summary>
    ''' Appends each product name found in dt that NowList does not yet hold, growing NowList one
    ''' slot at a time. NowList must be an array, possibly empty, not Nothing. Empty names are never
    ''' added, and a name repeated in dt is found in NowList on its later occurrences.
    ''' </summary>
    Public Sub FindDistinctProduct(ByVal dt As DataTable, ByVal ProductAlias As String, ByRef NowList() As String)
        Dim ProductList(dt.Rows.Count - 1) As String
        For i As Integer = 0 To dt.Rows.Count - 1
            ProductList(i) = dt.Rows(i)(ProductAlias)
        Next
        QuickSort(ProductList, Nothing)

        Dim b As String = ""
        For i As Integer = 0 To ProductList.Length - 1
            If b <> ProductList(i) Then
                Dim found As Boolean = False
                For g As Integer = 0 To NowList.Length - 1
                    If NowList(g) = ProductList(i) Then
                        found = True
                        Exit For
                    End If
                Next

                If found = False Then
                    ReDim Preserve NowList(NowList.Length)
                    NowList(NowList.Length - 1) = ProductList(i)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds each listed product's cross product from SC.CF.GetCrossProduct when it is not empty and
    ''' not already present. The For bound is fixed when the loop starts, so cross products appended
    ''' here are not themselves expanded.
    ''' </summary>
    Public Sub IncludeCrossProduct(ByRef CurrencyList() As String)
        For i As Integer = 0 To CurrencyList.Length - 1
            Dim CrossProduct As String = SC.CF.GetCrossProduct(CurrencyList(i))
            If Not (CrossProduct = "") Then
                Dim findcross As Boolean = False
                For g As Integer = 0 To CurrencyList.Length - 1
                    If CrossProduct = CurrencyList(g) Then
                        findcross = True
                        Exit For
                    End If
                Next
                If findcross = False Then
                    ReDim Preserve CurrencyList(CurrencyList.Length)
                    CurrencyList(CurrencyList.Length - 1) = CrossProduct
                End If
            End If
        Next
    End Sub
#End Region

#Region "LimitOrder"
    ''' <summary>
    ''' Success and the three verifying codes count as not failed; every other code is a failure.
    ''' </summary>
    Public Function IsLimitOrderFail(ByVal m As FXClientUDLL.FXMessageG.LimitOrderReturn) As Boolean
        If m = FXClientUDLL.FXMessageG.LimitOrderReturn.Success Or m = FXClientUDLL.FXMessageG.LimitOrderReturn.NewLimitOrderVerifying Or m = FXClientUDLL.FXMessageG.LimitOrderReturn.EditLimitOrderVerifying Or m = FXClientUDLL.FXMessageG.LimitOrderReturn.DeleteLimitOrderVerifying Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' New order: success text on Success, the creation-failed text for a failure, and Nothing for
    ''' a verifying code, since s is not assigned then.
    ''' </summary>
    Public Function MakeLimtOrderResult(ByVal m As FXClientUDLL.FXMessageG.NewLimitOrderResult) As String
        Dim s As String
        If m.Result = FXClientUDLL.FXMessageG.LimitOrderReturn.Success Then
            Return SF.LW.CreatingLimitOrderIsSuccess(SF.LW.L)
        Else
            If IsLimitOrderFail(m.Result) Then s = SF.LW.CreatingLimitOrderIsFail(SF.LW.L)
            Return s
        End If
    End Function


    ''' <summary>
    ''' Cancel: success text on Success; otherwise the returned text is MakeLimitOrderString's
    ''' message for the code.
    ''' </summary>
    Public Function MakeLimtOrderResult(ByVal m As FXClientUDLL.FXMessageG.CancelLimitResultNew) As String
        Dim s As String
        If m.Result = FXClientUDLL.FXMessageG.LimitOrderReturn.Success Then
            Return SF.LW.DeletingLimitOrderIsSuccess(SF.LW.L)
        Else
            If IsLimitOrderFail(m.Result) Then s = SF.LW.DeletingLimitOrderIsFail(SF.LW.L) & ControlChars.NewLine
            Return MakeLimitOrderString(m.Result)
        End If
    End Function

    ''' <summary>
    ''' Edit: same shape as cancel, with the edit success text.
    ''' </summary>
    Public Function MakeLimtOrderResult(ByVal m As FXClientUDLL.FXMessageG.EditLimitOrderResultNew) As String
        Dim s As String
        If m.Result = FXClientUDLL.FXMessageG.LimitOrderReturn.Success Then
            Return SF.LW.EditingLimitOrderIsSuccess(SF.LW.L)
        Else
            If IsLimitOrderFail(m.Result) Then s = SF.LW.DeletingLimitOrderIsFail(SF.LW.L) & ControlChars.NewLine
            Return MakeLimitOrderString(m.Result)
        End If
    End Function

    ''' <summary>
    ''' Maps a limit-order code to its localized text followed by a newline. Success falls through
    ''' both branches and returns Nothing; an unmapped code returns only the newline.
    ''' </summary>
    Public Function MakeLimitOrderString(ByVal m As FXClientUDLL.FXMessageG.LimitOrderReturn) As String
        If m = FXClientUDLL.FXMessageG.LimitOrderReturn.Success Then
        Else

            Dim s As String
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.UserNotExist Then s = SF.LW.UserNotExist(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.NotEnoughMargin Then s = SF.LW.NotEnoughMargin(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.LimitOrderNumberShouldBeZero Then s = SF.LW.LimitOrderNumberShouldBeZero(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.LimitOrderNumberNotFound Then s = SF.LW.LimitOrderNumberNotFound(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.OrderTypeShouldBeEmpty Then s = SF.LW.OrderTypeShouldBeEmpty(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotExist Then s = SF.LW.ProductNotExist(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowLimitOrder Then s = SF.LW.ProductNotAllowLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowAdvancedLimitOrder Then s = SF.LW.ProductNotAllowAdvancedLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowOneDayLimitOrder Then s = SF.LW.ProductNotAllowOneDayLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAllowOneWeekLimitOrder Then s = SF.LW.ProductNotAllowOneWeekLimitOrder(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowLimitOrder Then s = SF.LW.GroupNotAllowLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowAdvancedLimitOrder Then s = SF.LW.GroupNotAllowAdvancedLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowOneDayLimitOrder Then s = SF.LW.GroupNotAllowOneDayLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.GroupNotAllowOneWeekLimitOrder Then s = SF.LW.GroupNotAllowOneWeekLimitOrder(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowLimitOrder Then s = SF.LW.SystemNotAllowLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowAdvancedLimitOrder Then s = SF.LW.SystemNotAllowAdvancedLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowOneDayLimitOrder Then s = SF.LW.SystemNotAllowOneDayLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.SystemNotAllowOneWeekLimitOrder Then s = SF.LW.SystemNotAllowOneWeekLimitOrder(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ProductNotAvaliable Then s = SF.LW.ProductNotAvaliable(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.PliqTransactionNumberNotFound Then s = SF.LW.PliqTransactionNumberNotFound(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.PliqBuyorSellError Then s = SF.LW.PliqBuyorSellError(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitOrLowerLimitMustHaveValue Then s = SF.LW.UpperLimitOrLowerLimitMustHaveValue(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.UpperAndLowerLimitDontHaveStopLossOrStopProfit Then s = SF.LW.UpperAndLowerLimitDontHaveStopLossOrStopProfit(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossOrStopProfitCannotBePliqLimitOrder Then s = SF.LW.StopLossOrStopProfitCannotBePliqLimitOrder(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitDontHaveStopLossOrStopProfit Then s = SF.LW.StopLimitDontHaveStopLossOrStopProfit(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitOnlyHasUpperOrLower Then s = SF.LW.StopLimitOnlyHasUpperOrLower(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitOnlySupportPliqLimitOrderType Then s = SF.LW.StopLimitOnlySupportPliqLimitOrderType(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.MustEditUpperLimitOnly Then s = SF.LW.MustEditUpperLimitOnly(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.MustEditLowerLimitOnly Then s = SF.LW.MustEditLowerLimitOnly(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitMustNumber Then s = SF.LW.UpperLimitMustNumber(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitTooFarFromMarket Then s = SF.LW.UpperLimitTooFarFromMarket(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.UpperLimitTooCloseFromMarket Then s = SF.LW.UpperLimitTooCloseFromMarket(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.LowerLimitMustNumber Then s = SF.LW.LowerLimitMustNumber(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.LowerLimitTooFarFromMarket Then s = SF.LW.LowerLimitTooFarFromMarket(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.LowerLimitTooCloseFromMarket Then s = SF.LW.LowerLimitTooCloseFromMarket(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitMustNumber Then s = SF.LW.StopProfitMustNumber(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitTooFarFromLimit Then s = SF.LW.StopProfitTooFarFromLimit(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopProfitTooCloseFromLimit Then s = SF.LW.StopProfitTooCloseFromLimit(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossMustNumber Then s = SF.LW.StopLossMustNumber(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossTooFarFromLimit Then s = SF.LW.StopLossTooFarFromLimit(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLossTooCloseFromLimit Then s = SF.LW.StopLossTooCloseFromLimit(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.LotsNumberNotValid Then s = SF.LW.LotsNumberNotValid(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.CannotCancelOrEditWhenStatusIsNotPending Then s = SF.LW.CannotCancelOrEditWhenStatusIsNotPending(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.ReachStatusInvalid Then s = SF.LW.ReachStatusInvalid(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.StopLimitCannotChangeToNormalLimit Then s = SF.LW.StopLimitCannotChangeToNormalLimit(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.NormalLimitCannotChangeToStopLimit Then s = SF.LW.NormalLimitCannotChangeToStopLimit(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.NormalLimitDontSupportPliqLimitOrderType Then s = SF.LW.NormalLimitDontSupportPliqLimitOrderType(SF.LW.L)

            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.NewLimitOrderRejected Then s = SF.LW.NewLimitOrderRejected(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.DeleteLimitOrderRejected Then s = SF.LW.DeleteLimitOrderRejected(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.EditLimitOrderRejected Then s = SF.LW.EditLimitOrderRejected(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.NewLimitOrderVerifying Then s = SF.LW.NewLimitOrderVerifying(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.DeleteLimitOrderVerifying Then s = SF.LW.DeleteLimitOrderVerifying(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.EditLimitOrderVerifying Then s = SF.LW.EditLimitOrderVerifying(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.CannotOperateLimitOrderWhileVerifying Then s = SF.LW.CannotOperateLimitOrderWhileVerifying(SF.LW.L)
            If m = FXClientUDLL.FXMessageG.LimitOrderReturn.Unknown Then s = SF.LW.Unknown(SF.LW.L)
            Return s & ControlChars.NewLine
        End If

    End Function


#Region "View"

    ''' <summary>
    ''' A view whose generated text is the union of two selects with thirteen matching columns. The
    ''' first takes current client rows, with literal 0 for interest and floating P&amp;L and the
    ''' current system date; the second takes client history rows. Union columns pair by position,
    ''' so both select lists must keep the same order and count. The public fields are picked out by
    ''' that same position.
    ''' </summary>
    Public Class AccountView
        Inherits ISView

        Public User_id, ClientName, Agent, PreBalance, InDeposit, OutDeposit, NetAdjust, PandL, Interest, Floating As ISViewField

        ''' <summary>
        ''' The union built in the constructor and used by Generate.
        ''' </summary>
        Private u As New ISUnion("eeE")
        Public DayCommissionValue, NightCommissionValue As ISViewField
        Public SystemDate As ISViewField

        ''' <summary>
        ''' Builds both selects, unions them, and takes the union's fields as this view's own.
        ''' </summary>
        Public Sub New()
            MyBase.New("aaa")
            [Alias] = "eee"

            Dim csa As ISSelectArray
            Dim c As ClientUser = SF.FXSO.clientUser
            Dim v As ClientUserHistory = SF.FXSO.ClientUserHistory

            csa = New ISSelectArray
            'Select client table First
            csa.Add(c.User_id)
            csa.Add(c.ClientName)
            csa.Add(c.Agent)
            csa.Add(c.PreBalance)
            csa.Add(c.InDeposit)
            csa.Add(c.OutDeposit)
            csa.Add(c.NetAdjust)
            csa.Add(c.PandL)
            ' Literal 0 columns keep the current rows aligned with history's Interest and
            ' FloatingPandL.
            csa.Add(New ISSelect(New ISExpression("0", basetype.NumberT, False), v.Interest.Alias, v.Interest.Caption))
            csa.Add(New ISSelect(New ISExpression("0", basetype.NumberT, False), v.FloatingPandL.Alias, v.FloatingPandL.Caption))
            csa.Add(c.DayCommissionValue)
            csa.Add(c.NightCommissionValue)
            ' The system date from SC.CF is embedded as an expression, so current rows carry a
            ' date just as history rows do.
            Dim vs As New ISSelect(New ISExpression(SC.CF.SystemDate), v.SystemDate.Alias, v.SystemDate.Caption)
            csa.Add(vs)
            Dim v1 As New ISView("abc", csa, Nothing, Nothing, Nothing, False)
            u.Add(v1)

            'Select ClientUserHistory Table
            Dim csa2 As New ISSelectArray
            csa2.Add(v.User_id)
            csa2.Add(v.ForeignClientUser.ClientName)
            csa2.Add(v.Agent)
            csa2.Add(v.PreBalance)
            csa2.Add(v.InDeposit)
            csa2.Add(v.OutDeposit)
            csa2.Add(v.NetAdjust)
            csa2.Add(v.PandL)
            csa2.Add(v.Interest)
            csa2.Add(v.FloatingPandL)
            csa2.Add(v.DayCommissionValue)
            csa2.Add(v.NightCommissionValue)
            csa2.Add(v.SystemDate)

            Dim v2 As New ISView("cde", csa2, Nothing, Nothing, Nothing, False)
            u.Add(v2)

            ' The loop bound and the indices below must follow both select lists; adding a column
            ' means shifting them together.
            Dim vfa As New ISViewFieldArray
            ' elements is 1-based here. All thirteen union fields are re-parented and exposed
            ' through ViewFields.
            For i As Integer = 1 To 13
                u.ViewFields.elements(i).ParentView = Me
                vfa.Add(u.ViewFields.elements(i))
            Next
            'ISViewField List
            User_id = u.ViewFields.elements(1)
            ClientName = u.ViewFields.elements(2)
            Agent = u.ViewFields.elements(3)
            PreBalance = u.ViewFields.elements(4)
            InDeposit = u.ViewFields.elements(5)
            OutDeposit = u.ViewFields.elements(6)
            NetAdjust = u.ViewFields.elements(7)
            PandL = u.ViewFields.elements(8)
            Interest = u.ViewFields.elements(9)
            Floating = u.ViewFields.elements(10)
            DayCommissionValue = u.ViewFields.elements(11)
            NightCommissionValue = u.ViewFields.elements(12)
            SystemDate = u.ViewFields.elements(13)

            ' Exposes the re-parented fields as this view's own field list.
            ViewFields = vfa

        End Sub

        ''' <summary>
        ''' The view's text is the union's, generated for the given database version.
        ''' </summary>
        Public Overrides Function Generate(ByVal DBVersion As DatabaseVersion) As String
            Return u.Generate(DBVersion)
        End Function

    End Class

#End Region
#End Region


End Module
