' Builds the rows and totals of a client's account statement, in a live form (today's settlements
' and open positions priced now) and a historical form (a date range read from the daily history
' tables). Each entry point first runs its queries and then builds the AccountStatusRecord, which
' may fill price, P&L and interest into the open-position table. It then converts both tables to
' display form with ChangeUserMode, so the record must be built before that conversion. Settled
' rows are rebuilt from settled buy/sell pairs: connected pairs are grouped, and lots, P&L and
' commission are summed per transaction. The remaining functions aggregate monthly settlement
' counts, deposit and adjustment totals, and locked lots per user and product.
Imports Silverlight
Imports FXClientUDLL
Imports FXClientUDLL.InfoSys
Imports LoginEnter.SC

Public Module Statement

    ''' <summary>
    ''' Growable list of Long values, used to collect transaction numbers while walking settled
    ''' pairs.
    ''' </summary>
    Public Class LongArray
        ''' <summary>
        ''' Backing array, Nothing until the first Add, so calling V on an empty list throws rather
        ''' than returning a default.
        ''' </summary>
        Dim a() As Long
        ''' <summary>
        ''' Index i is not checked against Size, only against the array bounds, which always equal
        ''' the count after each Add.
        ''' </summary>
        Public Function V(ByVal i As Long) As Long
            Return a(i)
        End Function
        Public Sub Add(ByVal g As Long)
            ' Grows the array by exactly one slot per call, so adding n values copies the array n
            ' times; c is both the next free index and the count.
            ReDim Preserve a(c)
            a(c) = g
            c += 1
        End Sub
        ''' <summary>
        ''' Appends every value of g in order, using g's Size so unused capacity is never read.
        ''' </summary>
        Public Sub Add(ByVal g As LongArray)
            For i As Integer = 0 To g.Size - 1
                Add(g.V(i))
            Next
        End Sub
        ''' <summary>
        ''' Number of values stored; also the upper bound passed to ReDim on the next Add.
        ''' </summary>
        Dim c As Integer
        Public Function Size() As Integer
            Return c
        End Function
        Public Sub New()
            c = 0
        End Sub
    End Class
#Region "Now"
    ''' <summary>
    ''' Settled rows use the system date as both ends of the range, so only today's settlements
    ''' appear. Open positions come from the live transaction table with IsNow = True. A non-empty
    ''' ErrorMessage from ClientInfoNow is turned into an exception before any display conversion
    ''' happens.
    ''' </summary>
    Sub NowAccountStatement(ByVal user_id As String, ByRef SettledDT As DataTable, ByRef NonSettledDT As DataTable, ByRef ASR As AccountStatusRecord, ByVal IsAgent As Boolean)
        Dim SF As New FXClientUDLL.SF.CalculatePerformance
        Dim NonSettled As DataTable, Settled As DataTable
        Dim ErrorMessage As String = ""
        Settled = SettledTransaction(CF.SystemDateS, CF.SystemDateS, user_id)
        NonSettled = NonSettledTransactionNow(user_id)
        ' Must run before NonSettledToUserMode because it writes NowPrice, PandL and Interest into
        ' the NonSettled rows in place; converting first would format the zero placeholders.
        ASR = ClientInfoNow(user_id, NonSettled, ErrorMessage, IsAgent)
        If ErrorMessage <> "" Then Throw New Exception(ErrorMessage)
        SettledDT = SettledToUserMode(Settled)
        NonSettledDT = NonSettledToUserMode(NonSettled, True)

    End Sub
    ''' <summary>
    ''' Historical counterpart: settlements whose settle date falls in fd..td, open positions as
    ''' snapshotted on td, and balances summed from the client history over the range.
    ''' </summary>
    Sub PassAccountStatement(ByVal user_id As String, ByVal fd As Date, ByVal td As Date, ByRef SettledDT As DataTable, ByRef NonSettledDT As DataTable, ByRef ASR As AccountStatusRecord)

        Dim SF As New FXClientUDLL.SF.CalculatePerformance
        Dim NonSettled As DataTable, Settled As DataTable
        Dim ErrorMessage As String = ""
        Settled = SettledTransaction(fd, td, user_id)
        NonSettled = NonSettledTransaction(td, user_id)
        ASR = ClientInfo(fd, td, user_id, NonSettled, ErrorMessage)
        If ErrorMessage <> "" Then Throw New Exception(ErrorMessage)
        SettledDT = SettledToUserMode(Settled)
        NonSettledDT = NonSettledToUserMode(NonSettled, False)
    End Sub

    ''' <summary>
    ''' Column list for the daily open-position snapshot; the original transaction supplies date,
    ''' product, side and open price, while the snapshot supplies remaining lots, the day's price,
    ''' interest and floating P&amp;L.
    ''' </summary>
    Function NonSettledTransactionSelect() As ISSelectArray
        Dim TNHW As TransactionNonSettledHistory = SF.FXSO.TransactionNonSettledHistory
        Dim arr = New ISSelectArray
        arr.Add(TNHW.ForeignTransaction.SystemDate)
        arr.Add(TNHW.TransactionNumber)
        arr.Add(TNHW.ForeignTransaction.Product)
        arr.Add(TNHW.ForeignTransaction.BuyorSell)
        arr.Add(TNHW.NonSettledLots)
        arr.Add(TNHW.ForeignTransaction.Price)
        arr.Add(TNHW.Price)
        arr.Add(TNHW.Interest)
        arr.Add(TNHW.FloatPandL)
        Return arr
    End Function


    ''' <summary>
    ''' IsNonSettled True gives the live open-position layout with zero placeholder columns for
    ''' now-price, interest and floating P&amp;L, which ClientInfoNow fills later. False gives the
    ''' settled layout, whose settled-lots column is Lots minus NonSettledLots and whose P&amp;L and
    ''' commission placeholders SettledTransaction overwrites.
    ''' </summary>
    Function TransactionSelect(ByVal IsNonSettled As Boolean) As ISSelectArray
        Dim TW As Transaction_ = SF.FXSO.Transaction
        Dim arr = New ISSelectArray
        arr.Add(TW.SystemDate)
        arr.Add(TW.TransactionNumber)
        arr.Add(TW.Product)
        If IsNonSettled Then
            arr.Add(TW.BuyorSell)
            arr.Add(TW.NonSettledLots)
            arr.Add(TW.LotsPrice)
        Else
            arr.Add(TW.BuyorSell)
            ' Settled lots are derived as total lots minus lots still open; for example 5 lots
            ' with 2 still open yields 3.
            Dim opt = New ISOperator(TW.Lots, TW.NonSettledLots, OperatorType.Substract)
            arr.Add(New ISSelect(opt, AliasString.SettledLotsAlias, SF.LW.Buy(SF.LW.L)))
        End If
        arr.Add(TW.Price)

        If IsNonSettled Then
            ' Constant zero columns only reserve named, typed slots in the result so later code
            ' can assign into them by alias.
            arr.Add(New ISSelect(New ISExpression("0", basetype.ISNumber), AliasString.NowPrice, SF.LW.NowPrice(SF.LW.L)))
            arr.Add(New ISSelect(New ISExpression("0", basetype.ISNumber), AliasString.Interest, SF.LW.Interest(SF.LW.L)))
            arr.Add(New ISSelect(New ISExpression("0", basetype.ISNumber), AliasString.PandL, SF.LW.FloatingPandL(SF.LW.L)))
        Else
            arr.Add(New ISSelect(New ISExpression("0", basetype.ISNumber), SF.FXSO.SettledPosition.PandL.Alias, SF.FXSO.SettledPosition.PandL.Caption))
            arr.Add(New ISSelect(New ISExpression("0", basetype.ISNumber), AliasString.CommissionAlias, SelectFunction.CommissionCaption))
        End If
        Return arr
    End Function
    ''' <summary>
    ''' Same totals as CalculateNonSettledInterestAndFloating, but it locates the user's rows as one
    ''' contiguous index range b..e. The table must therefore already be sorted by user id, or rows
    ''' outside the range are missed. All three ByRef outputs are reset to zero first, and c
    ''' accumulates open lots.
    ''' </summary>
    Sub CalculateNonSettledInterestAndFloatingNeedNTSort(ByVal NonSettledTransaction As DataTable, ByVal user_id As String, ByRef finterest As Decimal, ByRef ffloating As Decimal, ByVal gdt As DataTable, ByVal idt As DataTable, ByRef c As Decimal)
        finterest = 0 : ffloating = 0 : c = 0
        Dim row As DataRow

        Dim b, e As Integer
        ' Returns in b and e the first and last row indexes whose user id column equals user_id.
        PublicModule.DataTableRangeSelect( _
            NonSettledTransaction, _
            New String() {SF.FXSO.Transaction.User_id.Alias}, _
            New Object() {user_id}, b, e)
        For i = b To e
            row = NonSettledTransaction.Rows(i)
            finterest += CF.GetInterest(row, idt)
            ffloating += CF.GetPandLDirectlyFromCalculate(row)
            ' Lots are added as raw NonSettledLots values, so c is a plain quantity total, not a
            ' signed net position.
            c += row(SF.FXSO.Transaction.NonSettledLots.Alias)
        Next
    End Sub
    ''' <summary>
    ''' Linear scan over every row that needs no particular order, at the cost of testing the user
    ''' id on each row.
    ''' </summary>
    Sub CalculateNonSettledInterestAndFloating(ByVal NonSettledTransaction As DataTable, ByVal user_id As String, ByRef finterest As Decimal, ByRef ffloating As Decimal, ByVal gdt As DataTable, ByVal idt As DataTable, ByRef c As Decimal)
        finterest = 0 : ffloating = 0 : c = 0
        Dim row As DataRow
        For i = 0 To NonSettledTransaction.Rows.Count - 1
            row = NonSettledTransaction.Rows(i)
            If row(SF.FXSO.Transaction.User_id.Alias) = user_id Then
                finterest += CF.GetInterest(row, idt)
                ffloating += CF.GetPandLDirectlyFromCalculate(row)
                c += row(SF.FXSO.Transaction.NonSettledLots.Alias)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the open-position snapshot stored for exactly tdate; the date is formatted with the
    ''' calendar format the query layer expects.
    ''' </summary>
    Function NonSettledTransaction(ByVal tdate As Date, ByVal user_id As String) As DataTable
        Dim tw = NonSettledTransactionSelect()
        Dim TNHW As TransactionNonSettledHistory = SF.FXSO.TransactionNonSettledHistory
        Dim cHw = New ISConcatAnd
        cHw.Add(New ISOperator(TNHW.SystemDate, (tdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat)), OperatorType.equalTo))
        cHw.Add(New ISOperator(TNHW.ForeignTransaction.User_id, user_id, OperatorType.equalTo))
        Dim dt As DataTable = myc.RC.Query(tw, cHw)
        Return dt
    End Function
    ''' <summary>
    ''' Live open positions are transactions of the user that still have open lots and are not
    ''' cancelled.
    ''' </summary>
    Function NonSettledTransactionNow(ByVal user_id As String) As DataTable
        Dim tw = TransactionSelect(True)
        Dim cHw As New ISConcatAnd
        cHw.Add(New ISOperator(SF.FXSO.Transaction.User_id, user_id, OperatorType.equalTo))
        cHw.Add(New ISOperator(SF.FXSO.Transaction.NonSettledLots, "0", OperatorType.Different))
        cHw.Add(New ISOperator(SF.FXSO.Transaction.IsCancel, "true", OperatorType.Different))
        Dim dt As DataTable = myc.RC.Query(tw, cHw)
        Return dt
    End Function
#End Region
    ''' <summary>
    ''' Depth-first walk over settled pairs starting at transaction tn. Any pair whose buy or sell
    ''' number equals tn contributes the other side's number, and the walk then recurses from that
    ''' number. Each matched row is deleted so it is never visited twice, which also ends the
    ''' recursion on cycles. The caller must restore the table afterwards; SettledTransaction does
    ''' this with RejectChanges.
    ''' </summary>
    Function TransactionRelated(ByVal dt As DataTable, ByVal tn As Long) As LongArray
        Dim r As New LongArray
        Dim bonc As String = SF.FXSO.SettledPosition.BuyTransactionNumber.Alias
        Dim sonc As String = SF.FXSO.SettledPosition.SellTransactionNumber.Alias

        Dim b As Long, s As Long
        For i = 0 To dt.Rows.Count - 1
            ' Deleted rows stay in the collection with RowState Deleted, so indexes remain stable
            ' during the loop and recursion, and reading a deleted row's fields must be avoided.
            If dt.Rows(i).RowState <> DataRowState.Deleted Then
                If dt.Rows(i)(bonc) = tn Then
                    b = dt.Rows(i)(sonc)
                    r.Add(b)
                    ' Deleting before recursing keeps the nested call from matching this same pair
                    ' back to tn.
                    dt.Rows(i).Delete()
                    r.Add(TransactionRelated(dt, b))

                End If
            End If
            ' The state is checked again because the buy-side branch above, or its recursive call,
            ' may have just deleted row i.
            If dt.Rows(i).RowState <> DataRowState.Deleted Then
                If dt.Rows(i)(sonc) = tn Then
                    s = dt.Rows(i)(bonc)
                    r.Add(s)
                    dt.Rows(i).Delete()
                    r.Add(TransactionRelated(dt, s))
                End If
            End If
        Next
        Return r
    End Function
    ''' <summary>
    ''' Selects settled pairs whose settle date falls between fdate and tdate inclusive, filtered on
    ''' the buy side's user id, then hands the filter to the overload that builds the rows.
    ''' </summary>
    Function SettledTransaction(ByVal fdate As Date, ByVal tdate As Date, ByVal user_id As String) As DataTable
        Dim SWw = SF.FXSO.SettledPosition
        Dim cHw = New ISConcatAnd
        ' Settle date is the buy transaction's system date when BuyOrSellLater is true, otherwise
        ' the sell transaction's date.
        Dim iiftex = New ISIIF(TEX(SWw.BuyOrSellLater), TEX(SWw.ForeignBuyTransaction.SystemDate), TEX(SWw.ForeignSellTransaction.SystemDate))
        cHw.Add(New ISOperator(fdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), iiftex, OperatorType.le))
        cHw.Add(New ISOperator(iiftex, tdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), OperatorType.le))
        cHw.Add(New ISOperator(SWw.ForeignBuyTransaction.User_id, user_id))
        Return SettledTransaction(cHw)
    End Function

    ''' <summary>
    ''' Appends rows of fromdt whose transaction number is not already in todt, so a transaction
    ''' returned by two batches appears once. Each source row is compared with every target row, so
    ''' the cost grows with the product of both row counts.
    ''' </summary>
    Sub ConcatDataTable(ByVal fromdt As DataTable, ByVal todt As DataTable)
        Dim find As Boolean
        For i = 0 To fromdt.Rows.Count - 1
            find = False
            For j = 0 To todt.Rows.Count - 1
                If fromdt.Rows(i)(SF.FXSO.Transaction.TransactionNumber.Alias) = todt.Rows(j)(SF.FXSO.Transaction.TransactionNumber.Alias) Then
                    find = True
                    Exit For
                End If
            Next
            If Not find Then
                Dim NewRow As DataRow = todt.NewRow
                NewRow.ItemArray = fromdt.Rows(i).ItemArray
                todt.Rows.Add(NewRow)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the settled pairs matching ww, fetches each transaction named in a pair in batches,
    ''' groups transactions linked through chains of pairs, and returns one row per transaction.
    ''' Each row carries settled lots summed over its pairs. P&amp;L and commission are summed onto
    ''' the row with the larger transaction number of each pair.
    ''' </summary>
    Function SettledTransaction(ByVal ww As ISExpression) As DataTable
        Dim Tempdt As DataTable
        Dim Resultdt As DataTable
        Dim ReturnDT As DataTable = Nothing
        Dim sw As New ISSelectArray

        Dim i, j As Integer
        Dim SWw = SF.FXSO.SettledPosition
        Dim arr As ISExpressionArray
        arr = New ISExpressionArray
        ' Picks the buy transaction number when BuyOrSellLater is true, otherwise the sell number,
        ' and is passed with the buy-side user id as the expression list of the pair query.
        Dim iiftex = New ISIIF(TEX(SWw.BuyOrSellLater), TEX(SWw.BuyTransactionNumber), TEX(SWw.SellTransactionNumber))
        arr.Add(SF.FXSO.SettledPosition.ForeignBuyTransaction.User_id)
        arr.Add(iiftex)

        Dim ToQuery = New ISConcatAnd

        Dim cHw = New ISConcatOr
        Dim TW = SF.FXSO.Transaction
        ' Settled layout plus the user id column; results are ordered by product then transaction
        ' number.
        sw = TransactionSelect(False)
        sw.Add(SF.FXSO.Transaction.User_id)
        Dim oby As ISExpressionArray
        oby = New ISExpressionArray
        oby.Add(SF.FXSO.Transaction.Product)
        oby.Add(SF.FXSO.Transaction.TransactionNumber)
        ToQuery.Add(ww)
        ' Pairs are kept only when neither side is cancelled.
        ToQuery.Add(New ISOperator(SF.FXSO.SettledPosition.ForeignBuyTransaction.IsCancel, "false", OperatorType.equalTo))
        ToQuery.Add(New ISOperator(SF.FXSO.SettledPosition.ForeignSellTransaction.IsCancel, "false", OperatorType.equalTo))


        Tempdt = myc.RC.Query(SelectFunction.ClientSideSettledTransactionForStatement, ToQuery, arr)


        ' Each pair adds two OR conditions, and a query is sent every 100 pairs, which keeps each
        ' OR list to 200 terms.
        If Tempdt.Rows.Count > 0 Then
            For i = 0 To Tempdt.Rows.Count - 1

                cHw.Add(New ISOperator(TW.TransactionNumber, Tempdt.Rows(i)(SWw.BuyTransactionNumber.Alias).ToString))
                cHw.Add(New ISOperator(TW.TransactionNumber, Tempdt.Rows(i)(SWw.SellTransactionNumber.Alias).ToString))
                ' With 250 pairs, queries run at i = 99 and i = 199; the last 50 pairs are queried
                ' after the loop.
                If i Mod 100 = 99 Then
                    Resultdt = myc.RC.Query(sw, cHw, oby)
                    If ReturnDT Is Nothing Then
                        ReturnDT = Resultdt.Copy
                    Else
                        ConcatDataTable(Resultdt, ReturnDT)
                    End If
                    ' A fresh OR list starts the next batch so earlier transaction numbers are not
                    ' queried again.
                    cHw = New ISConcatOr
                End If
            Next
        Else
            ' With no pairs, a constant false condition still returns an empty table with the
            ' right columns, so ReturnDT is never Nothing when Clone is called below.
            cHw.Add(New ISExpression("false", basetype.ISBoolean))
            Resultdt = myc.RC.Query(sw, cHw, oby)
            If ReturnDT Is Nothing Then
                ReturnDT = Resultdt.Copy
            Else
                ConcatDataTable(Resultdt, ReturnDT)
            End If
        End If
        ' After the For loop i equals the pair count, so a remainder batch runs only when the
        ' count is not a multiple of 100. With 250 pairs, 250 Mod 100 = 50 sends the last batch;
        ' with 200 or 0 nothing more is sent.
        If i Mod 100 <> 0 Then
            Resultdt = myc.RC.Query(sw, cHw, oby)
            If ReturnDT Is Nothing Then
                ReturnDT = Resultdt.Copy
            Else
                ConcatDataTable(Resultdt, ReturnDT)
            End If
        End If

        ' The copy is taken before TransactionRelated deletes rows, so cpdt keeps every pair for
        ' the P&L pass.
        Dim cpdt As DataTable = Tempdt.Copy
        Dim rsdt As DataTable = ReturnDT.Clone
        ' Sorting makes each group's rows come out in product then transaction-number order when
        ' copied into rsdt.
        PublicModule.QuickSortDT(ReturnDT, New String() {SF.FXSO.Transaction.Product.Alias, SF.FXSO.Transaction.TransactionNumber.Alias})
        Dim BuyTnAlias As String = SF.FXSO.SettledPosition.BuyTransactionNumber.Alias
        Dim SellTnAlias As String = SF.FXSO.SettledPosition.SellTransactionNumber.Alias
        For i = 0 To Tempdt.Rows.Count - 1
            If Tempdt.Rows(i).RowState <> DataRowState.Deleted Then
                Dim BuyTn As Long = Tempdt.Rows(i)(BuyTnAlias)
                ' Each still-undeleted pair starts a new group; its walk deletes every pair
                ' reachable from it, so later iterations only start groups not yet seen.
                Dim tnarr As LongArray = TransactionRelated(Tempdt, BuyTn)
                ' Adds the starting buy number itself, which the walk only reaches as the far side
                ' of a pair.
                tnarr.Add(BuyTn)
                ' Rows are copied group by group, so rsdt is ordered by group first, then by
                ' product and transaction number within a group.
                For j = 0 To ReturnDT.Rows.Count - 1
                    Dim find As Boolean = False
                    For u = 0 To tnarr.Size - 1
                        If tnarr.V(u) = ReturnDT.Rows(j)(SF.FXSO.Transaction.TransactionNumber.Alias) Then
                            find = True
                            Exit For
                        End If
                    Next
                    If find Then
                        Dim NewRow As DataRow = rsdt.NewRow
                        NewRow.ItemArray = ReturnDT.Rows(j).ItemArray
                        rsdt.Rows.Add(NewRow)
                    End If
                Next

            End If
        Next
        ' Restores the rows deleted by the walks, so the lots pass below sees every pair again.
        Tempdt.RejectChanges()
        ' Settled lots of a transaction are summed over every pair naming it on either side. A buy
        ' 1001 settled against sell 1005 for 2 lots and sell 1007 for 3 lots gives 1001 five lots,
        ' 1005 two and 1007 three.
        For i = 0 To rsdt.Rows.Count - 1
            Dim lots As Decimal = 0
            For j = 0 To Tempdt.Rows.Count - 1
                If Tempdt.Rows(j)(BuyTnAlias) = rsdt.Rows(i)(SF.FXSO.Transaction.TransactionNumber.Alias) Then
                    lots += Tempdt.Rows(j)(SF.FXSO.SettledPosition.Lots.Alias)
                End If
                If Tempdt.Rows(j)(SellTnAlias) = rsdt.Rows(i)(SF.FXSO.Transaction.TransactionNumber.Alias) Then
                    lots += Tempdt.Rows(j)(SF.FXSO.SettledPosition.Lots.Alias)
                End If
            Next
            rsdt.Rows(i)(AliasString.SettledLotsAlias) = lots
        Next
        ' P&L and commission start as DBNull and are set to 0 only when a pair targets the row, so
        ' rows never targeted stay blank instead of showing zero.
        For i = 0 To rsdt.Rows.Count - 1
            Dim row As DataRow = rsdt.Rows(i)
            row(SF.FXSO.SettledPosition.PandL.Alias) = DBNull.Value
            row(AliasString.CommissionAlias) = DBNull.Value
            For j = 0 To cpdt.Rows.Count - 1
                Dim row2 As DataRow = cpdt.Rows(j)
                Dim b As Long = row2(SF.FXSO.SettledPosition.BuyTransactionNumber.Alias)
                Dim s As Long = row2(SF.FXSO.SettledPosition.SellTransactionNumber.Alias)
                Dim go As Boolean = False
                ' A pair's P&L and commission go only to its larger transaction number; the pair
                ' 1001/1005 adds to row 1005 and leaves 1001 untouched.
                If b > s Then
                    If row(SF.FXSO.Transaction.TransactionNumber.Alias) = b Then
                        go = True
                    End If
                Else
                    If row(SF.FXSO.Transaction.TransactionNumber.Alias) = s Then
                        go = True
                    End If
                End If
                If go Then
                    If row(SF.FXSO.SettledPosition.PandL.Alias) Is DBNull.Value Then
                        row(SF.FXSO.SettledPosition.PandL.Alias) = 0
                    End If
                    If row(AliasString.CommissionAlias) Is DBNull.Value Then
                        row(AliasString.CommissionAlias) = 0
                    End If
                    row(SF.FXSO.SettledPosition.PandL.Alias) += row2(SF.FXSO.SettledPosition.PandL.Alias)
                    row(AliasString.CommissionAlias) += row2(AliasString.CommissionAlias)
                End If
            Next
        Next

        Return rsdt
    End Function
#Region "ClientInfoNow"
    ''' <summary>
    ''' Reads the client's current balances, then prices every open position now and sums the
    ''' results. The NonSettled rows are updated in place, which the caller depends on. An unknown
    ''' user sets ErrorMessage and returns the uninitialised record, which NowAccountStatement turns
    ''' into an exception.
    ''' </summary>
    Function ClientInfoNow(ByVal user_id As String, ByVal NonSettled As DataTable, ByRef ErrorMessage As String, ByVal IsAgent As Boolean) As AccountStatusRecord
        Dim tosend As AccountStatusRecord
        Dim CHw As New ISConcatAnd
        Dim user As ClientUser = SF.FXSO.clientUser

        Dim sw As New ISSelectArray

        ErrorMessage = ""

        sw.Add(user.PreBalance)
        sw.Add(user.InDeposit)
        sw.Add(user.OutDeposit)
        sw.Add(user.NetAdjust)
        sw.Add(user.MarginRequired)
        sw.Add(user.DayCommissionValue)
        sw.Add(user.NightCommissionValue)
        sw.Add(user.PandL)
        sw.Add(user.GroupName)
        sw.Add(user.InterestGroupName)
        CHw.Add(New ISOperator(user.User_id, user_id))

        Dim dt As DataTable = myc.RC.Query(sw, CHw)


        ' A missing user is reported through ErrorMessage rather than by throwing, leaving the
        ' decision to the caller.
        If dt.Rows.Count <= 0 Then
            ErrorMessage = SF.LW.UserIsNotFound(SF.LW.L)
            Return tosend
        End If
        Dim finterest As Decimal = 0
        Dim ffloating As Decimal = 0
        Dim gdt As DataTable = CF.GetGroup(dt.Rows(0)(user.GroupName.Alias))
        Dim idt As DataTable = CF.GetInterestGroup(dt.Rows(0)(user.InterestGroupName.Alias))
        ' Agents are priced from the market quote of the user's group on the opposite side of each
        ' position, with P&L from that group table. Other users get the calculation price and the
        ' directly computed P&L. Interest uses the user's interest group in both cases.
        For delta = 0 To NonSettled.Rows.Count - 1
            If IsAgent Then
                NonSettled.Rows(delta)(AliasString.NowPrice) = CF.GetBuySellPrice(CF.GetProductIndex((NonSettled.Rows(delta)(SF.FXSO.Transaction.Product.Alias))), Not (NonSettled.Rows(delta)(SF.FXSO.Transaction.BuyorSell.Alias)), dt.Rows(0)(user.GroupName.Alias))
                NonSettled.Rows(delta)(AliasString.PandL) = CF.GetPandLFromMarket(NonSettled.Rows(delta), gdt)
            Else
                NonSettled.Rows(delta)(AliasString.NowPrice) = CF.GetPriceForCalculate((NonSettled.Rows(delta)(SF.FXSO.Transaction.Product.Alias)))
                NonSettled.Rows(delta)(AliasString.PandL) = CF.GetPandLDirectlyFromCalculate(NonSettled.Rows(delta))
            End If
            NonSettled.Rows(delta)(AliasString.Interest) = CF.GetInterest(NonSettled.Rows(delta), idt)
            ' The accumulator finterest sums PandL and ffloating sums Interest; they are assigned
            ' crosswise below, so Interest receives the interest total and Floating the P&L total.
            finterest += NonSettled.Rows(delta)(AliasString.PandL)
            ffloating += NonSettled.Rows(delta)(AliasString.Interest)
        Next

        tosend = New AccountStatusRecord(True)

        Dim row = dt.Rows(0)
        tosend.Prebalance = row(user.PreBalance.Alias)
        tosend.InDeposit = row(user.InDeposit.Alias)
        tosend.OutDeposit = row(user.OutDeposit.Alias)
        tosend.NetAdjust = row(user.NetAdjust.Alias)
        tosend.MarginRequired = row(user.MarginRequired.Alias)

        tosend.Interest = ffloating
        tosend.Floating = finterest
        tosend.PandL = row(user.PandL.Alias)
        tosend.DayCommissionValue = row(user.DayCommissionValue.Alias)
        tosend.NightCommissionValue = row(user.NightCommissionValue.Alias)
        Return tosend
    End Function
    ''' <summary>
    ''' Returns the client name for user_id, or Nothing when no row matches.
    ''' </summary>
    Public Function getClientName(ByVal user_id As String) As String
        Dim user As ClientUser = SF.FXSO.clientUser
        Dim dt As DataTable
        Dim sw As New ISSelectArray
        sw.Add(user.ClientName)
        Dim cw = New ISConcatAnd
        cw.Add(New ISOperator(user.User_id, user_id))
        dt = myc.RC.Query(sw, cw)
        If dt.Rows.Count > 0 Then
            Return dt.Rows(0)(user.ClientName.Alias)
        Else
            Exit Function
        End If
    End Function
#End Region

    ''' <summary>
    ''' Builds the historical record for fdate..tdate. fdate is first moved forward to the user's
    ''' earliest history date. Deposits, adjustments, interest, commissions and P&amp;L are summed
    ''' over the range. PreBalance and MarginRequired come from the first history day in the range,
    ''' and Floating is the sum of FloatPandL in the snapshot table. Any empty result sets
    ''' ErrorMessage and exits early.
    ''' </summary>
    Function ClientInfo(ByVal fdate As Date, ByVal tdate As Date, ByVal User_id As String, ByVal NonSettled As DataTable, ByRef ErrorMessage As String) As AccountStatusRecord
        Dim tosend As AccountStatusRecord
        Dim cw = New ISConcatAnd
        Dim CW3 As ISConcatAnd
        Dim ClientUSW = SF.FXSO.ClientUserHistory

        Dim dt As DataTable
        Dim row1 As DataRow
        Dim row2 As DataRow

        Dim sw As New ISSelectArray
        Dim sw2 As ISSelectArray
        sw.Add(New ISSelect(New ISMin(TEX(ClientUSW.SystemDate)), "mindate", "mindate"))
        cw.Add(New ISOperator(ClientUSW.User_id, User_id))
        dt = myc.RC.Query(sw, cw)

        ' The start date is raised to the earliest history date when the requested start is
        ' earlier, so opening balances come from a day that exists.
        If dt.Rows.Count > 0 AndAlso dt.Rows(0)(0) IsNot DBNull.Value AndAlso dt.Rows(0)(0) > fdate Then
            Dim d As Date
            d = dt.Rows(0)(0)
            ' The round trip through a yyyy-MM-dd string drops the time part.
            fdate = d.ToString("yyyy-MM-dd")

        End If

        sw = New ISSelectArray
        cw = New ISConcatAnd
        sw.Add(New ISSelect(New ISMin(TEX(ClientUSW.SystemDate)), "S" + ClientUSW.SystemDate.Alias))
        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.InDeposit)), "S" + ClientUSW.InDeposit.Alias))
        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.OutDeposit)), "S" + ClientUSW.OutDeposit.Alias))
        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.NetAdjust)), "S" + ClientUSW.NetAdjust.Alias))

        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.Interest)), "S" + ClientUSW.Interest.Alias))
        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.DayCommissionValue)), "S" + ClientUSW.DayCommissionValue.Alias))
        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.NightCommissionValue)), "S" + ClientUSW.NightCommissionValue.Alias))
        sw.Add(New ISSelect(New ISSum(TEX(ClientUSW.PandL)), "S" + ClientUSW.PandL.Alias))

        ' Both ends are inclusive; the sums are aggregates, so a row always comes back and a null
        ' deposit sum means no days matched.
        cw.Add(New ISOperator(fdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), ClientUSW.SystemDate, OperatorType.le))
        cw.Add(New ISOperator(ClientUSW.SystemDate, tdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), OperatorType.le))
        cw.Add(New ISOperator(ClientUSW.User_id, User_id))

        dt = myc.RC.Query(sw, cw)

        If dt.Rows.Count > 0 Then
            row1 = dt.Rows(0)
            ' SUM over zero rows gives DBNull, which is the test for an empty range here.
            If row1("S" + ClientUSW.InDeposit.Alias) Is DBNull.Value Then
                ErrorMessage = SF.LW.NoUserRecordDateShouldBetweenTheAccountValidDateAndSystemDate(SF.LW.L)
                Exit Function
            End If
        Else
            ErrorMessage = SF.LW.NoUserRecordDateShouldBetweenTheAccountValidDateAndSystemDate(SF.LW.L)
            Exit Function
        End If
        sw2 = New ISSelectArray
        CW3 = New ISConcatAnd
        ' Min system date in the range is the first recorded day, whose PreBalance is the opening
        ' balance of the statement.
        Dim d2 As Date = row1("S" + ClientUSW.SystemDate.Alias)
        fdate = d2.ToString("yyyy-MM-dd")
        sw2.Add(ClientUSW.PreBalance)
        sw2.Add(ClientUSW.MarginRequired)
        CW3.Add(New ISOperator(ClientUSW.SystemDate, fdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), OperatorType.equalTo))
        CW3.Add(New ISOperator(ClientUSW.User_id, User_id))
        dt = myc.RC.Query(sw2, CW3)
        If dt.Rows.Count > 0 Then
            row2 = dt.Rows(0)
        Else
            ErrorMessage = SF.LW.NoUserRecordDateShouldBetweenTheAccountValidDateAndSystemDate(SF.LW.L)
            Exit Function
        End If
        ' Floating total is read from the snapshot table passed in, which PassAccountStatement
        ' loads for tdate.
        Dim fs As Decimal = 0
        For i = 0 To NonSettled.Rows.Count - 1
            fs += NonSettled.Rows(i)(SF.FXSO.TransactionNonSettledHistory.FloatPandL.Alias)
        Next

        tosend = New AccountStatusRecord(False)
        tosend.Prebalance = row2(ClientUSW.PreBalance.Alias)
        tosend.InDeposit = row1("S" + ClientUSW.InDeposit.Alias)
        tosend.OutDeposit = row1("s" + ClientUSW.OutDeposit.Alias)
        tosend.NetAdjust = row1("S" + ClientUSW.NetAdjust.Alias)
        tosend.MarginRequired = row2(ClientUSW.MarginRequired.Alias)

        tosend.Interest = row1("S" + ClientUSW.Interest.Alias)
        tosend.Floating = fs
        tosend.PandL = row1("S" + ClientUSW.PandL.Alias)
        tosend.DayCommissionValue = row1("S" + ClientUSW.DayCommissionValue.Alias)
        tosend.NightCommissionValue = row1("S" + ClientUSW.NightCommissionValue.Alias)
        ErrorMessage = ""
        Return tosend
    End Function

    ''' <summary>
    ''' Settled display layout: the BuyorSell column is replaced by an empty numeric Sell column
    ''' that ChangeUserMode fills from the lots of rows whose flag is False.
    ''' </summary>
    Function SettledStyle() As ISSelectArray
        Dim sw As ISSelectArray = TransactionSelect(False)
        sw.Replace(SF.FXSO.Transaction.BuyorSell.Alias, _
            New ISSelect(New ISExpression("", basetype.ISNumber), AliasString.SellAlias, SF.LW.Sell(SF.LW.L)))
        Return sw
    End Function
    ''' <summary>
    ''' Same idea for open positions, live or snapshot: the side column becomes a Sell column and
    ''' the lots column is relabelled Buy.
    ''' </summary>
    Function NonSettledStyle(ByVal IsNow As Boolean) As ISSelectArray
        Dim sw As ISSelectArray
        If IsNow = True Then
            sw = TransactionSelect(True)
            sw.Replace(SF.FXSO.Transaction.BuyorSell.Alias, _
                New ISSelect(New ISExpression("", basetype.ISNumber), AliasString.SellAlias, SF.LW.Sell(SF.LW.L)))
            sw.elements(SF.FXSO.Transaction.NonSettledLots.Alias).Caption = SF.LW.Buy(SF.LW.L)
        Else
            sw = NonSettledTransactionSelect()
            sw.Replace(SF.FXSO.TransactionNonSettledHistory.ForeignTransaction.BuyorSell.Alias, _
                New ISSelect(New ISExpression("", basetype.ISNumber), AliasString.SellAlias, SF.LW.Sell(SF.LW.L)))
            sw.elements(SF.FXSO.TransactionNonSettledHistory.NonSettledLots.Alias).Caption = SF.LW.Buy(SF.LW.L)
        End If
        Return sw
    End Function

    ''' <summary>
    ''' Settled rows have one price column, so only PriceAlias1 is formatted.
    ''' </summary>
    Function SettledToUserMode(ByVal dt As DataTable) As DataTable
        Return ChangeUserMode(dt, SF.FXSO.Transaction.BuyorSell.Alias, AliasString.SettledLotsAlias, SF.FXSO.Transaction.Product.Alias, SF.FXSO.Transaction.Price.Alias)
    End Function

    ''' <summary>
    ''' Picks the live or snapshot column aliases and formats both the open price and the current
    ''' price. The floating P&amp;L alias is not passed on.
    ''' </summary>
    Function NonSettledToUserMode(ByVal dt As DataTable, ByVal IsNow As Boolean) As DataTable
        Dim BuyOrSellAlias As String
        Dim LotsAlias As String
        Dim ProductAlias As String
        Dim PriceAlias1 As String
        Dim PriceAlias2 As String
        Dim FloatPandL As String
        If IsNow Then
            BuyOrSellAlias = SF.FXSO.Transaction.BuyorSell.Alias
            LotsAlias = SF.FXSO.Transaction.NonSettledLots.Alias
            ProductAlias = SF.FXSO.Transaction.Product.Alias
            PriceAlias1 = SF.FXSO.Transaction.Price.Alias
            PriceAlias2 = AliasString.NowPrice
            FloatPandL = AliasString.PandL
        Else

            BuyOrSellAlias = SF.FXSO.TransactionNonSettledHistory.ForeignTransaction.BuyorSell.Alias
            LotsAlias = SF.FXSO.TransactionNonSettledHistory.NonSettledLots.Alias
            ProductAlias = SF.FXSO.TransactionNonSettledHistory.ForeignTransaction.Product.Alias
            PriceAlias1 = SF.FXSO.TransactionNonSettledHistory.ForeignTransaction.Price.Alias
            PriceAlias2 = SF.FXSO.TransactionNonSettledHistory.Price.Alias
            FloatPandL = SF.FXSO.TransactionNonSettledHistory.FloatPandL.Alias
        End If


        Return ChangeUserMode(dt, BuyOrSellAlias, LotsAlias, ProductAlias, PriceAlias1, PriceAlias2)

    End Function
    ''' <summary>
    ''' Returns a copy with each price column turned into a string formatted for its product, and
    ''' with lots split by side. Each empty alias skips its step, so the method can run on layouts
    ''' that lack a column.
    ''' </summary>
    Function ChangeUserMode(ByVal odt As DataTable, Optional ByVal BuyOrSellAlias As String = "", Optional ByVal LotsAlias As String = "", Optional ByVal ProductAlias As String = "", Optional ByVal PriceAlias1 As String = "", Optional ByVal PriceAlias2 As String = "") As DataTable
        Dim rdt As DataTable
        rdt = odt.Copy()
        ' A numeric column cannot hold the formatted text, so temporary String columns a and b are
        ' filled first and swapped in after the loop.
        If PriceAlias1 <> "" Then rdt.Columns.Add("a", GetType(String))
        If PriceAlias2 <> "" Then rdt.Columns.Add("b", GetType(String))
        ' For rows whose BuyorSell flag is False, the quantity moves to SellLots and the lots
        ' column is cleared, so each row shows its lots in one side's column only.
        If BuyOrSellAlias <> "" Then rdt.Columns.Add("SellLots", GetType(Decimal))
        For a = 0 To rdt.Rows.Count - 1
            If BuyOrSellAlias <> "" Then
                Dim Buy As Boolean = Not rdt.Rows(a)(BuyOrSellAlias)
                If Buy Then
                    rdt.Rows(a)(AliasString.SellLots) = rdt.Rows(a)(LotsAlias)
                    rdt.Rows(a)(LotsAlias) = DBNull.Value
                End If
            End If
            If PriceAlias1 <> "" Then
                ' The format comes from CF.CurrencyFormat for the row's product, so each product
                ' gets its own decimal places.
                Dim price1 As Decimal = rdt.Rows(a)(PriceAlias1)
                Dim p1format As String = CF.CurrencyFormat(rdt.Rows(a)(ProductAlias))
                rdt.Rows(a)("a") = price1.ToString(p1format)
            End If
            If PriceAlias2 <> "" Then
                Dim price2 As Decimal = rdt.Rows(a)(PriceAlias2)
                Dim p2format As String = CF.CurrencyFormat(rdt.Rows(a)(ProductAlias))
                rdt.Rows(a)("b") = price2.ToString(p2format)
            End If

        Next
        ' Removing the numeric column and renaming the string one keeps the alias, so callers
        ' still find it by name, though it now sits last in the column order.
        If PriceAlias1 <> "" Then
            rdt.Columns.Remove(PriceAlias1)
            rdt.Columns("a").ColumnName = PriceAlias1
        End If
        If PriceAlias2 <> "" Then
            rdt.Columns.Remove(PriceAlias2)
            rdt.Columns("b").ColumnName = PriceAlias2
        End If
        Return rdt
    End Function

    ''' <summary>
    ''' Monthly settled volume: the sum of absolute lots per product, user and settle date for the
    ''' calendar month containing d, excluding pairs where either side is cancelled.
    ''' </summary>
    Function CountSettled(ByVal d As Date) As DataTable

        Dim SW As SettledPosition = SF.FXSO.SettledPosition

        Dim CHw As New ISConcatAnd


        ' Settle date again picks the buy date when BuyOrSellLater is true, otherwise the sell
        ' date; it is used in the select, the filter and the grouping.
        Dim iiftex = ISFastExp.ISIIfex(SW.BuyOrSellLater, SW.ForeignBuyTransaction.SystemDate, SW.ForeignSellTransaction.SystemDate)

        Dim selw = New ISSelectArray
        selw.Add(SW.ForeignBuyTransaction.Product)
        selw.Add(SW.ForeignBuyTransaction.User_id)
        selw.Add(New ISSelect(iiftex, AliasString.Liqdate, AliasString.Liqdate))
        selw.Add(New ISSelect(ISFastExp.ISSumEx(ISFastExp.ISAbsEx(SW.Lots)), AliasString.Count, AliasString.Count))
        ' Day 1 of d's month, built from its year and month numbers.
        Dim firstdate As Date = d.Year.ToString + "-" + d.Month.ToString + "-" + "1"
        ' Adding a month and going back a day gives the last day of the month, so a 30-day month
        ' yields day 30 and a 31-day month day 31.
        Dim lastdate As Date = firstdate.AddMonths(1).AddDays(-1)
        CHw.Add(New ISOperator(firstdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), iiftex, OperatorType.le, True))
        CHw.Add(New ISOperator(iiftex, lastdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), OperatorType.le, True))
        CHw.Add(New ISOperator(SW.ForeignBuyTransaction.IsCancel, "true", OperatorType.Different))
        CHw.Add(New ISOperator(SW.ForeignSellTransaction.IsCancel, "true", OperatorType.Different))


        Dim ogbf = New ISExpressionArray
        ogbf.Add(SW.ForeignBuyTransaction.Product)
        ogbf.Add(SW.ForeignBuyTransaction.User_id)
        ogbf.Add(iiftex)
        Dim dtSW = myc.RC.Query(selw, CHw, Nothing, ogbf)

        Return dtSW
    End Function



    ''' <summary>
    ''' Per user, the month's total of InDeposit minus OutDeposit and of NetAdjust, for the calendar
    ''' month of d; CHw is ANDed in as an extra caller filter.
    ''' </summary>
    Function DepositAdjustMonthly(ByVal d As Date, ByVal CHw As ISConcatAnd) As DataTable
        Dim dtCP As DataTable
        Dim CUW = SF.FXSO.ClientUserHistory

        Dim firstdate As Date = d.Year.ToString + "-" + d.Month.ToString + "-" + "1"
        Dim lastdate As Date = firstdate.AddMonths(1).AddDays(-1)
        Dim chw2 = New ISConcatAnd
        chw2.Add(New ISOperator(firstdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), CUW.SystemDate, OperatorType.le, True))
        chw2.Add(New ISOperator(CUW.SystemDate, lastdate.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), OperatorType.le, True))
        chw2.Add(CHw)
        Dim sw2 As New ISSelectArray
        sw2.Add(CUW.User_id)
        ' Net deposit is summed per day difference, so 100 in and 30 out on one day plus 50 in on
        ' another gives 120.
        sw2.Add(New ISSelect(ISFastExp.ISSumEx(ISFastExp.Minus(CUW.InDeposit, CUW.OutDeposit)), AliasString.SDepositS, AliasString.SDepositS))
        sw2.Add(New ISSelect(ISFastExp.ISSumEx(CUW.NetAdjust), AliasString.SAdjustS, AliasString.SAdjustS))

        Dim opby As New ISExpressionArray
        opby.Add(CUW.User_id)
        dtCP = myc.RC.Query(sw2, chw2, Nothing, opby)
        Return dtCP
    End Function

    ''' <summary>
    ''' Same totals as DepositAdjustMonthly but over all history up to and including d.
    ''' </summary>
    Function DepositAdjustAll(ByVal d As Date, ByVal CHw As ISConcatAnd) As DataTable
        Dim dtCP As DataTable
        Dim CUW = SF.FXSO.ClientUserHistory

        Dim chw2 = New ISConcatAnd
        chw2.Add(New ISOperator(CUW.SystemDate, d.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat), OperatorType.le, True))
        chw2.Add(CHw)
        Dim sw2 As New ISSelectArray
        sw2.Add(CUW.User_id)
        sw2.Add(New ISSelect(ISFastExp.ISSumEx((ISFastExp.Minus(CUW.InDeposit, CUW.OutDeposit))), AliasString.SDepositS, AliasString.SDepositS))
        sw2.Add(New ISSelect(ISFastExp.ISSumEx(CUW.NetAdjust), AliasString.SAdjustS, AliasString.SAdjustS))
        Dim opby As New ISExpressionArray
        opby.Add(CUW.User_id)
        dtCP = myc.RC.Query(sw2, chw2, Nothing, opby)
        Return dtCP
    End Function


    ''' <summary>
    ''' Live lot counts per user and product over open, uncancelled transactions matching TW, after
    ''' which CalLock adds the locked count.
    ''' </summary>
    Function GetLockCount(ByVal TW As ISConcatAnd) As DataTable

        Dim SW = New ISSelectArray
        Dim TNW As Transaction_ = SF.FXSO.Transaction
        SW.Add(TNW.User_id)
        SW.Add(TNW.Product)
        ' Net open position: lots with a True BuyorSell count positive and others negative, then
        ' the absolute value of the sum, so 5 and 3 give 2.
        SW.Add(New ISSelect(ISFastExp.ISAbsEx(ISFastExp.ISSumEx(ISFastExp.ISIIfex(TNW.BuyorSell, TNW.NonSettledLots, ISFastExp.Times(-1, TNW.NonSettledLots)))), AliasString.NonSettledCountS, AliasString.NonSettledCountS))
        ' Buy and sell counts sum the two sides separately; a side whose flag does not match adds
        ' 0.
        SW.Add(New ISSelect(ISFastExp.ISSumEx(ISFastExp.ISIIfex(TNW.BuyorSell, TNW.NonSettledLots, 0)), AliasString.BuyCountS, AliasString.BuyCountS))
        SW.Add(New ISSelect(ISFastExp.ISSumEx(ISFastExp.ISIIfex(TNW.BuyorSell, 0, TNW.NonSettledLots)), AliasString.SellCountS, AliasString.SellCountS))
        Dim CHw As New ISConcatAnd
        CHw.Add(New ISOperator(SF.FXSO.Transaction.NonSettledLots, "0", OperatorType.Different))
        CHw.Add(New ISOperator(SF.FXSO.Transaction.IsCancel, "true", OperatorType.Different))
        CHw.Add(TW)
        Dim obyarr = New ISExpressionArray
        obyarr.Add(TNW.User_id)
        obyarr.Add(TNW.Product)
        Dim dt As DataTable = myc.RC.Query(SW, CHw, Nothing, obyarr)
        CalLock(dt)

        Return dt
    End Function
    'Return non settled product count  in a day
    Function GetLockCount(ByVal d As Date, ByVal TNHW As ISConcatAnd) As DataTable
        ' Same counts as the live overload, but from the open-position snapshot stored for day d;
        ' TNHW is ANDed in as the caller's extra filter.
        Dim SW = New ISSelectArray
        Dim TNHW2 As TransactionNonSettledHistory = SF.FXSO.TransactionNonSettledHistory
        SW.Add(TNHW2.ForeignTransaction.User_id)
        SW.Add(TNHW2.ForeignTransaction.Product)
        SW.Add(New ISSelect(ISFastExp.ISAbsEx(ISFastExp.ISSumEx(ISFastExp.ISIIfex(TNHW2.ForeignTransaction.BuyorSell, TNHW2.NonSettledLots, ISFastExp.Times(-1, TNHW2.NonSettledLots)))), AliasString.NonSettledCountS, AliasString.NonSettledCountS))
        SW.Add(New ISSelect(ISFastExp.ISSumEx(ISFastExp.ISIIfex(TNHW2.ForeignTransaction.BuyorSell, TNHW2.NonSettledLots, 0)), AliasString.BuyCountS, AliasString.BuyCountS))
        SW.Add(New ISSelect(ISFastExp.ISSumEx(ISFastExp.ISIIfex(TNHW2.ForeignTransaction.BuyorSell, 0, TNHW2.NonSettledLots)), AliasString.SellCountS, AliasString.SellCountS))

        Dim CHw = New ISConcatAnd
        CHw.Add(ISFastExp.Equal(TNHW2.SystemDate, d.ToString("yyyy-MM-dd", SF.GetDateCalendarFormat)))
        CHw.Add(TNHW)

        Dim obyarr = New ISExpressionArray
        obyarr.Add(TNHW2.ForeignTransaction.User_id)
        obyarr.Add(TNHW2.ForeignTransaction.Product)
        Dim dt As DataTable = myc.RC.Query(SW, CHw, Nothing, obyarr)
        CalLock(dt)

        Return dt
    End Function

    ''' <summary>
    ''' Adds LockCount as the smaller of BuyCount and SellCount, the lots offset by the opposite
    ''' side; buy 5 and sell 3 gives 3, and equal counts take SellCount.
    ''' </summary>
    Sub CalLock(ByVal dt As DataTable)
        dt.Columns.Add(New DataColumn(AliasString.LockCountS, GetType(Decimal)))
        For i = 0 To dt.Rows.Count - 1
            If dt.Rows(i)(AliasString.SellCountS) > dt.Rows(i)(AliasString.BuyCountS) Then
                dt.Rows(i)(AliasString.LockCountS) = dt.Rows(i)(AliasString.BuyCountS)
            Else
                dt.Rows(i)(AliasString.LockCountS) = dt.Rows(i)(AliasString.SellCountS)
            End If
        Next
    End Sub
End Module
