' Stand-in for the dealing server: one trading connection (login, quotes and deals, limit and stop orders,
' password change, read-only account queries). A session only ever reads and receives its own user's rows.
Imports System.Text.Json.Nodes
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Silverlight
Imports SocketManagedU
Imports FXClientUDLL
Imports FXClientUDLL.InfoSys
Imports FXClientUDLL.FXMessageG

Public Class TradeSession
    Inherits Conn
    Public User As String
    Private Group As String
    ''' <summary>Read-only connection for RC queries; temp views narrow the account tables to the user.</summary>
    Private Ro As SqliteConnection
    Private QuoteProduct As String
    Private QuoteAsk, QuoteBid As Decimal

    Private Const UserViews As String =
        "CREATE TEMP VIEW ""Transaction"" AS SELECT * FROM main.""Transaction"" WHERE User_id = CurrentUser();" &
        "CREATE TEMP VIEW ClientUser AS SELECT * FROM main.ClientUser WHERE User_id = CurrentUser();" &
        "CREATE TEMP VIEW ClientUserHistory AS SELECT * FROM main.ClientUserHistory WHERE User_id = CurrentUser();" &
        "CREATE TEMP VIEW LimitOrder AS SELECT * FROM main.LimitOrder WHERE User_id = CurrentUser();" &
        "CREATE TEMP VIEW TransactionNonSettledHistory AS SELECT * FROM main.TransactionNonSettledHistory WHERE TransactionNumber IN " &
        "(SELECT TransactionNumber FROM main.""Transaction"" WHERE User_id = CurrentUser());" &
        "CREATE TEMP VIEW SettledPosition AS SELECT * FROM main.SettledPosition WHERE BuyTransactionNumber IN " &
        "(SELECT TransactionNumber FROM main.""Transaction"" WHERE User_id = CurrentUser());" &
        "CREATE TEMP VIEW MessageToClient AS SELECT * FROM main.MessageToClient WHERE User_id IS NULL OR User_id = CurrentUser();"

    Protected Overrides Sub Opened()
        Log("trading connection " & Peer)
    End Sub

    Protected Overrides Sub Closed()
        SyncLock Gate
            Sessions.Remove(Me)
            If Ro IsNot Nothing Then Ro.Dispose()
        End SyncLock
        Log("trading connection closed " & Peer & If(User Is Nothing, "", " (" & User & ")"))
    End Sub

    Protected Overrides Sub Handle(ByVal frame As JsonObject)
        If Wire.Kind(frame) = "Query" Then
            RunQuery(frame)
            Return
        End If
        Dim m = Wire.ToMessage(frame)
        SyncLock Gate
            If TypeOf m Is Login Then
                DoLogin(m)
            ElseIf Not Sessions.Contains(Me) Then
                Return
            ElseIf TypeOf m Is StartQuote Then
                Dim pr = ProductRow(m.Currency, Group), cf = Calc(Group), i = cf.GetProductIndex(m.Currency)
                QuoteProduct = If(pr Is Nothing, Nothing, m.Currency)
                If pr IsNot Nothing Then QuoteAsk = cf.GetBuySellPrice(i, True) : QuoteBid = cf.GetBuySellPrice(i, False)
                Log("quote " & User & ": " & m.Currency & If(pr Is Nothing, " refused", " ask " & QuoteAsk & " bid " & QuoteBid))
            ElseIf TypeOf m Is QuoteCancel OrElse TypeOf m Is QuoteTimeOut Then
                Log("quote " & User & ": " & If(QuoteProduct, "-") & If(TypeOf m Is QuoteCancel, " cancelled", " timed out"))
                QuoteProduct = Nothing
            ElseIf TypeOf m Is TransactionWantConfirm Then
                Deal(m)
            ElseIf TypeOf m Is NewLimitOrder Then
                NewOrder(m.InputString, 0)
            ElseIf TypeOf m Is NewStopLimit Then
                NewOrder(m.InputString, m.TransactionNumber)
            ElseIf TypeOf m Is CancelLimitR Then
                CancelR(m)
            ElseIf TypeOf m Is ChangePassowrd Then
                ChangePassword(m.password)
            End If
        End SyncLock
    End Sub

#Region "Login"
    Private Sub DoLogin(ByVal m As Login)
        Dim c = Query(Cn, "SELECT GroupName, InterestGroupName, ProductAvaliableGroupName FROM ClientUser WHERE User_id = @p0 AND Password = @p1", m.UserName, m.Password)
        If c.Rows.Count = 0 Then
            Send(New LoginVerifyResult With {.OK = False})
            Log("login " & m.UserName & " refused (" & Peer & ")")
            Return
        End If
        For Each o In Sessions.ToArray()
            If o IsNot Me AndAlso o.User = m.UserName Then o.Kick()
        Next
        Sessions.Remove(Me)
        User = m.UserName
        Group = c.Rows(0)(0)
        If Ro IsNot Nothing Then Ro.Dispose()
        Ro = New SqliteConnection("Data Source=" & DbFile & ";Mode=ReadOnly;Pooling=False")
        Ro.Open()
        Dim u = User
        Ro.CreateFunction(Of String)("CurrentUser", Function() u)
        Using cmd = Ro.CreateCommand()
            cmd.CommandText = UserViews
            cmd.ExecuteNonQuery()
        End Using
        Dim sd = SystemDate()
        Table("SystemSettingDT", Load("SystemSettingDT", ""))
        For Each g As DataRow In Query(Cn, "SELECT DISTINCT GroupName FROM GroupSetting ORDER BY GroupName <> @p0, GroupName", Group).Rows
            Table("Group-" & g(0), Load("Group", "WHERE g.GroupName = @p0 ORDER BY p.Seq", g(0)))
        Next
        Table("InterestGroup-" & c.Rows(0)(1), Load("InterestGroup", "WHERE g.InterestGroupName = @p0 ORDER BY p.Seq", c.Rows(0)(1)))
        Table("ProductAvaliableGroup-" & c.Rows(0)(2), Load("ProductAvaliableGroup", "WHERE g.GroupName = @p0 ORDER BY p.Seq", c.Rows(0)(2)))
        Table("SourcePriceDT", Load("SourcePriceDT", "ORDER BY p.Seq"))
        Table("ClientDT", Load("ClientDT", "WHERE c.User_id = @p0", User))
        Table("NonSettledTransactionDT", Load("NonSettledTransactionDT", "WHERE t.User_id = @p0 AND t.NonSettledLots > 0 AND t.IsCancel = 0 ORDER BY t.TransactionNumber", User))
        Table("SettledTransactionDT", Load("SettledTransactionDT", "WHERE b.User_id = @p0 AND sp.SystemDate = @p1 ORDER BY sp.rowid", User, sd))
        Table("LimitOrderDT", Load("LimitOrderDT", "WHERE lo.User_id = @p0 AND lo.ReachStatus IN " & Pending & " ORDER BY lo.LimitOrderNumber", User))
        Table("OKLimitOrderDT", Load("OKLimitOrderDT", "WHERE lo.User_id = @p0 AND lo.ReachStatus = 'Reached' ORDER BY lo.LimitOrderNumber", User))
        Table("CancelLimitOrderDT", Load("CancelLimitOrderDT", "WHERE lo.User_id = @p0 AND lo.ReachStatus IN ('Deleted', 'Fail', 'CancelByOperator') ORDER BY lo.LimitOrderNumber", User))
        Table("TodayTransactionDT", Load("TodayTransactionDT", "WHERE t.User_id = @p0 AND t.SystemDate = @p1 ORDER BY t.TransactionNumber", User, sd))
        Table("MessageDT", Load("MessageDT", "WHERE m.User_id IS NULL OR m.User_id = @p0 ORDER BY m.SendDate, m.MessageNumber", User))
        Sessions.Add(Me)
        Send(New LoginVerifyResult With {.OK = True})
        Log("login " & User & " (" & Peer & ")")
    End Sub

    Private Sub Table(ByVal name As String, ByVal dt As DataTable)
        Send(Wire.TableFrame(name, dt))
    End Sub

    ''' <summary>Another login of the same user took over: this session gets DuplicateKick and no more pushes.</summary>
    Public Sub Kick()
        Sessions.Remove(Me)
        Send(New DuplicateKick)
        Log("kick " & User & " (" & Peer & ")")
    End Sub
#End Region

#Region "Deals"
    Private Sub Deal(ByVal m As TransactionWantConfirm)
        Dim pr = ProductRow(m.Currency, Group), cf = Calc(Group), i = cf.GetProductIndex(m.Currency)
        Dim cu = Query(Cn, "SELECT * FROM ClientUser WHERE User_id = @p0", User).Rows(0)
        Dim lots = m.Amount, buy = m.BuyOrSell, price As Decimal = 0, pos As DataRow = Nothing
        Dim r = TransactionReturn.OK
        If pr Is Nothing Then
            r = TransactionReturn.ProductNotAvaliable
        ElseIf Not pr("AllowDeal") OrElse Not pr("BackOfficeAllowDeal") Then
            r = TransactionReturn.DealStop
        ElseIf lots <= 0 OrElse lots Mod pr("LotsMultiplier") <> 0 Then
            r = TransactionReturn.LotsIncorrectWithMultiplier
        ElseIf lots < pr("MinLotsPerDeal") Then
            r = TransactionReturn.LotsIncorrectWithMinLots
        ElseIf lots > pr("MaxLots") Then
            r = TransactionReturn.LotsIncorrectWithMaxLots
        Else
            Dim market = cf.GetBuySellPrice(i, buy)
            price = If(QuoteProduct = m.Currency, If(buy, QuoteAsk, QuoteBid), market)
            If Math.Abs(cf.Different(i, market, price)) > pr("Safe") Then r = TransactionReturn.OverSafe
        End If
        If r = TransactionReturn.OK AndAlso m.PliqTransacionNumber > 0 Then
            Dim p = Query(Cn, "SELECT * FROM ""Transaction"" WHERE TransactionNumber = @p0 AND User_id = @p1 AND IsCancel = 0 AND NonSettledLots > 0", m.PliqTransacionNumber, User)
            If p.Rows.Count = 0 OrElse p.Rows(0)("Product") <> m.Currency OrElse p.Rows(0)("BuyorSell") = buy Then
                r = TransactionReturn.TransactionTypeWrong
            ElseIf p.Rows(0)("NonSettledLots") < lots Then
                r = TransactionReturn.NotEnoughLotsForPliq
            Else
                pos = p.Rows(0)
            End If
        ElseIf r = TransactionReturn.OK AndAlso Not m.IgnoreMargin Then
            Dim balance = cu("PreBalance") + cu("InDeposit") - cu("OutDeposit") + cu("NetAdjust") + cu("PandL") - cu("DayCommissionValue") - cu("NightCommissionValue")
            If cu("MarginRequired") + lots * pr("MarginPerLot") > balance Then r = TransactionReturn.NotEnoughMargin
        End If
        QuoteProduct = Nothing
        Dim what = User & ": " & If(buy, "buy ", "sell ") & lots & " " & m.Currency
        If r <> TransactionReturn.OK Then
            Send(New TransactionDealByDealerClient With {.Result = r, .Product = m.Currency, .BuyOrSell = buy, .Lots = lots, .Price = price})
            Log("deal " & what & " rejected: " & r.ToString())
            Return
        End If

        Dim sd = SystemDate(), n As Long, rowid As Long, left As Decimal, closed As New List(Of Long)
        InTx(Sub()
                 n = NextNumber("TransactionNumber", """Transaction""")
                 Exec("INSERT INTO ""Transaction"" (TransactionNumber, User_id, Product, BuyorSell, Lots, NonSettledLots, Price, LotsPrice, " &
                      "SystemDate, TransactionDate, TransactionType, IsCancel) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, 0)",
                      n, User, m.Currency, buy, lots, If(pos Is Nothing, lots, 0D), price, lots * price, sd, Stamp(), If(pos Is Nothing, "New", "Pliq"))
                 If pos Is Nothing Then
                     Exec("UPDATE ClientUser SET MarginRequired = MarginRequired + @p1 WHERE User_id = @p0", User, lots * pr("MarginPerLot"))
                     Return
                 End If
                 Dim other As Long = pos("TransactionNumber"), otherPrice As Decimal = pos("Price")
                 Dim pl = cf.PandL(i, Not buy, otherPrice, price, lots)
                 Dim dayCom As Decimal = 0, nightCom As Decimal = 0
                 If CDate(pos("SystemDate")).ToString("yyyy-MM-dd") = sd Then dayCom = lots * cu("DayCommission") Else nightCom = lots * cu("NightCommission")
                 Exec("INSERT INTO SettledPosition VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                      If(buy, n, other), If(buy, other, n), buy, lots, lots * price, dayCom, nightCom, pl, sd)
                 rowid = CLng(Scalar("SELECT last_insert_rowid()"))
                 Exec("UPDATE ""Transaction"" SET NonSettledLots = NonSettledLots - @p1 WHERE TransactionNumber = @p0", other, lots)
                 Exec("UPDATE ClientUser SET PandL = PandL + @p1, DayCommissionValue = DayCommissionValue + @p2, " &
                      "NightCommissionValue = NightCommissionValue + @p3, MarginRequired = max(0, MarginRequired - @p4) WHERE User_id = @p0",
                      User, pl, dayCom, nightCom, lots * pr("MarginPerLot"))
                 left = pos("NonSettledLots") - lots
                 If left = 0 Then
                     For Each o As DataRow In Query(Cn, "SELECT LimitOrderNumber FROM LimitOrder WHERE PliqTransactionNumber = @p0 AND ReachStatus IN " & Pending, other).Rows
                         CancelOrder(o(0))
                         closed.Add(o(0))
                     Next
                 End If
             End Sub)

        ' The account rows go first: the client recomputes its Account figures when a position row changes.
        Dim T = S.Transaction, C = S.clientUser
        If pos Is Nothing Then
            PushUpdate(User, "ClientDT", "c.User_id", C.User_id, User, C.MarginRequired)
            PushInsert(User, "TodayTransactionDT", "t.TransactionNumber", n)
            PushInsert(User, "NonSettledTransactionDT", "t.TransactionNumber", n)
            Log("deal " & what & " @ " & price & " -> #" & n & " (new)")
        Else
            PushUpdate(User, "ClientDT", "c.User_id", C.User_id, User, C.PandL, C.MarginRequired, C.DayCommissionValue, C.NightCommissionValue)
            PushInsert(User, "SettledTransactionDT", "sp.rowid", rowid)
            PushInsert(User, "TodayTransactionDT", "t.TransactionNumber", n)
            For Each o In closed
                PushCancelled(User, o, 0)
            Next
            PushUpdate(User, "NonSettledTransactionDT", "t.TransactionNumber", T.TransactionNumber, pos("TransactionNumber"), T.NonSettledLots)
            If left = 0 Then PushDelete(User, "NonSettledTransactionDT", T.TransactionNumber.Alias, pos("TransactionNumber"))
            Log("deal " & what & " @ " & price & " -> #" & n & " (closes " & pos("TransactionNumber") & ", " & left & " left)")
        End If
        Send(New TransactionDealByDealerClient With {.Result = TransactionReturn.OK, .TransactionNumber = n, .Product = m.Currency, .Price = price, .BuyOrSell = buy, .Lots = lots})
    End Sub
#End Region

#Region "Limit and stop orders"
    ''' <summary>NewLimitOrder (stopFor = 0) or NewStopLimit (stopFor = the position the stop closes).</summary>
    Private Sub NewOrder(ByVal input As String(), ByVal stopFor As Long)
        Dim lo As New LimitOrder(Nothing)
        lo.LoadInputStrings(input)
        If stopFor > 0 Then lo.PliqTransactionNumber.InputString = stopFor.ToString()
        Dim pos As DataRow = Nothing, up, dn, sl, sp As Decimal?, lots As Decimal, pliq As Long?
        Dim r As LimitOrderReturn
        Try
            r = CheckOrder(lo, pos, up, dn, sl, sp, lots, pliq)
        Catch ex As Exception
            r = LimitOrderReturn.Unknown
        End Try
        Dim what = User & ": " & lo.Product.InputString & " " & lots & If(up.HasValue, " upper " & up.ToString(), "") & If(dn.HasValue, " lower " & dn.ToString(), "")
        If r <> LimitOrderReturn.OK Then
            Send(New NewLimitOrderResult With {.Result = r})
            Log("limit order " & what & " rejected: " & r.ToString())
            Return
        End If
        Dim n As Long, replaced As Long = 0, t = Stamp()
        InTx(Sub()
                 n = NextNumber("LimitOrderNumber", "LimitOrder")
                 Exec("INSERT INTO LimitOrder VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p12, NULL, NULL, NULL, @p13, NULL)",
                      n, User, lo.Product.InputString, CBool(lo.BuyorSell.Value), lots, up, dn, sl, sp,
                      EnumName(lo.LimitOrderType), EnumName(lo.ReachStatus), EnumName(lo.Duration), t, pliq)
                 If pos Is Nothing Then Return
                 Dim kind = If(pos("BuyorSell") = dn.HasValue, "StopLoss", "StopProfit")
                 If pos(kind & "LimitNumber") IsNot DBNull.Value Then
                     replaced = pos(kind & "LimitNumber")
                     CancelOrder(replaced)
                 End If
                 Exec("UPDATE ""Transaction"" SET " & kind & " = @p1, " & kind & "LimitNumber = @p2 WHERE TransactionNumber = @p0", pliq, If(up, dn), n)
             End Sub)
        If replaced <> 0 Then PushCancelled(User, replaced, 0)
        PushInsert(User, "LimitOrderDT", "lo.LimitOrderNumber", n)
        If pos IsNot Nothing Then PushStops(User, pliq)
        Send(New NewLimitOrderResult With {.Result = LimitOrderReturn.OK})
        Log("limit order " & what & " -> #" & n & If(pos Is Nothing, "", " (stop of #" & pliq & ")"))
    End Sub

    ''' <summary>The rules of the order that the data holds; OK or the first one broken.</summary>
    Private Function CheckOrder(ByVal lo As LimitOrder, ByRef pos As DataRow, ByRef up As Decimal?, ByRef dn As Decimal?, ByRef sl As Decimal?,
                                ByRef sp As Decimal?, ByRef lots As Decimal, ByRef pliq As Long?) As LimitOrderReturn
        Dim pr = ProductRow(lo.Product.InputString, Group)
        If pr Is Nothing Then Return LimitOrderReturn.ProductNotExist
        Dim sys = Query(Cn, "SELECT * FROM SystemSetting").Rows(0)
        If Not pr("AllowDeal") OrElse Not pr("BackOfficeAllowDeal") OrElse Not pr("PAllowLimit") Then Return LimitOrderReturn.ProductNotAllowLimitOrder
        If Not sys("LimitOrderAvaliable") Then Return LimitOrderReturn.SystemNotAllowLimitOrder
        If Not pr("AllowLimitOrder") Then Return LimitOrderReturn.GroupNotAllowLimitOrder
        If Not lo.LimitOrderType.EnumInputStringExist Then Return LimitOrderReturn.LimitOrderTypeInvalid
        If Not lo.ReachStatus.EnumInputStringExist Then Return LimitOrderReturn.ReachStatusNotExist
        Dim st As ISEnumReachStatus.ReachStatus = lo.ReachStatus.EnumValue
        If st <> ISEnumReachStatus.ReachStatus.T_WaitingToBeReached AndAlso st <> ISEnumReachStatus.ReachStatus.Price1ReachedandPrice1NotReached Then Return LimitOrderReturn.ReachStatusInvalid
        If Not lo.Duration.EnumInputStringExist Then Return LimitOrderReturn.DurationInvalid
        Dim du As ISEnumDuration.Duration = lo.Duration.EnumValue
        If du = ISEnumDuration.Duration.OneDay Then
            If Not sys("OneDayLimitOrderAvaliable") Then Return LimitOrderReturn.SystemNotAllowOneDayLimitOrder
            If Not pr("PAllowOneDay") Then Return LimitOrderReturn.ProductNotAllowOneDayLimitOrder
            If Not pr("AllowOneDayLimitOrder") Then Return LimitOrderReturn.GroupNotAllowOneDayLimitOrder
        ElseIf du = ISEnumDuration.Duration.OneWeek Then
            If Not sys("OneWeekLimitOrderAvaliable") Then Return LimitOrderReturn.SystemNotAllowOneWeekLimitOrder
            If Not pr("PAllowOneWeek") Then Return LimitOrderReturn.ProductNotAllowOneWeekLimitOrder
            If Not pr("AllowOneWeekLimitOrder") Then Return LimitOrderReturn.GroupNotAllowOneWeekLimitOrder
        End If
        If Not Num(lo.UpperLimit, up) Then Return LimitOrderReturn.UpperLimitMustNumber
        If Not Num(lo.LowerLimit, dn) Then Return LimitOrderReturn.LowerLimitMustNumber
        If Not Num(lo.StopLossLimit, sl) Then Return LimitOrderReturn.StopLossMustNumber
        If Not Num(lo.StopProfitLimit, sp) Then Return LimitOrderReturn.StopProfitMustNumber
        If Not up.HasValue AndAlso Not dn.HasValue Then Return LimitOrderReturn.UpperLimitOrLowerLimitMustHaveValue
        Dim stops = sl.HasValue OrElse sp.HasValue
        If stops AndAlso up.HasValue AndAlso dn.HasValue Then Return LimitOrderReturn.UpperAndLowerLimitDontHaveStopLossOrStopProfit
        If stops Then
            If Not sys("AdvanceLimitOrderAvaliable") Then Return LimitOrderReturn.SystemNotAllowAdvancedLimitOrder
            If Not pr("PAllowAdvanced") Then Return LimitOrderReturn.ProductNotAllowAdvancedLimitOrder
            If Not pr("AllowAdvancedLimitOrder") Then Return LimitOrderReturn.GroupNotAllowAdvancedLimitOrder
        End If
        Dim lv As Decimal?
        If Not Num(lo.Lots, lv) OrElse Not lv.HasValue Then Return LimitOrderReturn.LotsNumberNotValid
        lots = lv.Value
        If lots <= 0 OrElse lots Mod pr("LotsMultiplier") <> 0 OrElse lots < pr("MinLotsPerDeal") OrElse lots > pr("MaxLots") Then Return LimitOrderReturn.LotsNumberNotValid
        Dim buy As Boolean = CBool(lo.BuyorSell.Value)
        Dim isPliq = CType(lo.LimitOrderType.EnumValue, ISEnumAutoNewPliq.AutoNewPliqtSatus) = ISEnumAutoNewPliq.AutoNewPliqtSatus.PliqLimitOrder
        Dim pv As Decimal?
        If Not Num(lo.PliqTransactionNumber, pv) Then Return LimitOrderReturn.PliqTransactionNumberNotFound
        If pv.HasValue Then
            pliq = CLng(pv.Value)
            Dim p = Query(Cn, "SELECT * FROM ""Transaction"" WHERE TransactionNumber = @p0 AND User_id = @p1 AND IsCancel = 0 AND NonSettledLots > 0", pliq, User)
            If p.Rows.Count = 0 OrElse p.Rows(0)("Product") <> lo.Product.InputString Then Return LimitOrderReturn.PliqTransactionNumberNotFound
            pos = p.Rows(0)
            If pos("BuyorSell") = buy Then Return LimitOrderReturn.PliqBuyorSellError
            If up.HasValue AndAlso dn.HasValue Then Return LimitOrderReturn.StopLimitOnlyHasUpperOrLower
            If stops Then Return LimitOrderReturn.StopLimitDontHaveStopLossOrStopProfit
            If Not isPliq Then Return LimitOrderReturn.StopLimitOnlySupportPliqLimitOrderType
            If lots > pos("NonSettledLots") Then Return LimitOrderReturn.LotsNumberNotValid
        ElseIf isPliq Then
            Return LimitOrderReturn.NormalLimitDontSupportPliqLimitOrderType
        End If
        ' As the client checks them (ranges in points): every price at most maxR from the market price (middle of bid
        ' and ask), the limit at least minR from the price of the order's side, the stops at least stopR from the limit.
        Dim cf = Calc(Group), i = cf.GetProductIndex(lo.Product.InputString)
        Dim market = cf.GetMarketPrice(i, ""), side = cf.GetBuySellPrice(i, buy)
        Dim maxR As Integer = pr("LimitOrderMaxAcceptRange"), minR As Integer = pr("LimitOrderMinAcceptRange"), stopR As Integer = pr("StopLimitAcceptRange")
        Dim far = Function(p As Decimal) p > cf.AddCurrencyPoint(i, market, maxR) OrElse p < cf.AddCurrencyPoint(i, market, -maxR)
        If up.HasValue Then
            If far(up.Value) Then Return LimitOrderReturn.UpperLimitTooFarFromMarket
            If up.Value < cf.AddCurrencyPoint(i, side, minR) Then Return LimitOrderReturn.UpperLimitTooCloseFromMarket
        End If
        If dn.HasValue Then
            If far(dn.Value) Then Return LimitOrderReturn.LowerLimitTooFarFromMarket
            If dn.Value > cf.AddCurrencyPoint(i, side, -minR) Then Return LimitOrderReturn.LowerLimitTooCloseFromMarket
        End If
        Dim lim = If(up.HasValue, up.Value, dn.Value)
        If sp.HasValue Then
            If far(sp.Value) Then Return LimitOrderReturn.StopProfitTooFarFromLimit
            If If(buy, sp.Value < cf.AddCurrencyPoint(i, lim, stopR), sp.Value > cf.AddCurrencyPoint(i, lim, -stopR)) Then Return LimitOrderReturn.StopProfitTooCloseFromLimit
        End If
        If sl.HasValue Then
            If far(sl.Value) Then Return LimitOrderReturn.StopLossTooFarFromLimit
            If If(buy, sl.Value > cf.AddCurrencyPoint(i, lim, -stopR), sl.Value < cf.AddCurrencyPoint(i, lim, stopR)) Then Return LimitOrderReturn.StopLossTooCloseFromLimit
        End If
        Return LimitOrderReturn.OK
    End Function

    ''' <summary>The field's number (Nothing when not entered); False when the text is not a number.</summary>
    Private Shared Function Num(ByVal f As ISField, ByRef v As Decimal?) As Boolean
        v = Nothing
        If String.IsNullOrWhiteSpace(f.InputString) Then Return True
        Dim d As Decimal
        If Not Decimal.TryParse(f.InputString.Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return False
        v = d
        Return True
    End Function

    ''' <summary>Member name of an enum field (also when a number was entered).</summary>
    Private Shared Function EnumName(ByVal f As ISField) As String
        Dim i As Integer
        If Integer.TryParse(f.InputString, i) Then Return f.EnumValue.ToString()
        Return f.InputString
    End Function

    Private Sub CancelR(ByVal m As CancelLimitR)
        Dim o = Query(Cn, "SELECT ReachStatus IN " & Pending & " FROM LimitOrder WHERE LimitOrderNumber = @p0 AND User_id = @p1", m.LimitOrder, User)
        Dim r = LimitOrderReturn.OK
        If o.Rows.Count = 0 Then
            r = LimitOrderReturn.LimitOrderNumberNotFound
        ElseIf o.Rows(0)(0) = 0 Then
            r = LimitOrderReturn.CannotCancelOrEditWhenStatusIsNotPending
        Else
            Dim pos As Long
            InTx(Sub() pos = CancelOrder(m.LimitOrder))
            PushCancelled(User, m.LimitOrder, pos)
        End If
        Send(New CancelLimitResult With {.SuccessDeletedReached = r})
        Log("cancel order " & User & ": #" & m.LimitOrder & " " & If(r = LimitOrderReturn.OK, "done", "rejected: " & r.ToString()))
    End Sub

    ''' <summary>Marks order n deleted and clears it from the position it is a stop of; returns that position (0 = none).</summary>
    Private Shared Function CancelOrder(ByVal n As Long) As Long
        Exec("UPDATE LimitOrder SET ReachStatus = 'Deleted', DeleteDate = @p1, UpdateDate = @p1 WHERE LimitOrderNumber = @p0", n, Stamp())
        Dim p = Scalar("SELECT TransactionNumber FROM ""Transaction"" WHERE StopLossLimitNumber = @p0 OR StopProfitLimitNumber = @p0", n)
        Exec("UPDATE ""Transaction"" SET StopLoss = NULL, StopLossLimitNumber = NULL WHERE StopLossLimitNumber = @p0", n)
        Exec("UPDATE ""Transaction"" SET StopProfit = NULL, StopProfitLimitNumber = NULL WHERE StopProfitLimitNumber = @p0", n)
        Return If(p Is Nothing OrElse p Is DBNull.Value, 0, CLng(p))
    End Function
#End Region

    Private Sub ChangePassword(ByVal password As String)
        If String.IsNullOrEmpty(password) Then
            Send(New ChangePasswordResult With {.OK = False})
            Return
        End If
        Exec("UPDATE ClientUser SET Password = @p1 WHERE User_id = @p0", User, password)
        PushUpdate(User, "ClientDT", "c.User_id", S.clientUser.User_id, User, S.clientUser.Password)
        Send(New ChangePasswordResult With {.OK = True})
        Log("password changed: " & User)
    End Sub

    ''' <summary>RC query: SELECT only, on the read-only connection where the account tables hold this user's rows.</summary>
    Private Sub RunQuery(ByVal frame As JsonObject)
        Dim id = CInt(Wire.FromJson(frame("Id")))
        Dim sql = CStr(Wire.FromJson(frame("Sql")))
        Dim dt As DataTable = Nothing, err As String = Nothing
        Try
            If Ro Is Nothing Then Throw New InvalidOperationException("not logged in")
            Dim head = sql.TrimStart().ToUpperInvariant()
            If Not (head.StartsWith("SELECT") OrElse head.StartsWith("WITH")) OrElse Regex.IsMatch(sql, "\b(main|temp)""?\s*\.|sqlite_", RegexOptions.IgnoreCase) Then
                Throw New InvalidOperationException("only SELECT on the account tables is allowed")
            End If
            SyncLock Gate
                dt = Query(Ro, sql, Wire.Values(frame, "Params"))
            End SyncLock
        Catch ex As Exception
            err = ex.Message
            Log("query error " & User & ": " & err)
        End Try
        Send(Wire.QueryResultFrame(id, dt, err))
    End Sub

#Region "Pushes to the user's sessions"
    Private Shared Sub ToUser(ByVal user As String, ByVal make As Func(Of Object))
        For Each ts In Sessions
            If ts.User = user Then ts.Send(make())
        Next
    End Sub

    Private Shared Sub PushInsert(ByVal user As String, ByVal table As String, ByVal keyExpr As String, ByVal key As Object)
        Dim dt = Load(table, "WHERE " & keyExpr & " = @p0", key)
        If dt.Rows.Count > 0 Then ToUser(user, Function() Wire.RowInsertFrame(table, dt.Rows(0).ItemArray))
    End Sub

    Private Shared Sub PushUpdate(ByVal user As String, ByVal table As String, ByVal keyExpr As String, ByVal key As ISField, ByVal keyValue As Object, ByVal ParamArray fields() As ISField)
        Dim dt = Load(table, "WHERE " & keyExpr & " = @p0", keyValue)
        If dt.Rows.Count = 0 Then Return
        Dim v As New Dictionary(Of String, Object)
        For Each f In fields
            v(f.Alias) = dt.Rows(0)(f.Alias)
        Next
        ToUser(user, Function() Wire.RowUpdateFrame(table, key.Alias, dt.Rows(0)(key.Alias), v))
    End Sub

    Private Shared Sub PushDelete(ByVal user As String, ByVal table As String, ByVal key As String, ByVal keyValue As Object)
        ToUser(user, Function() Wire.RowDeleteFrame(table, key, keyValue))
    End Sub

    ''' <summary>Order n moved from LimitOrderDT to CancelLimitOrderDT; position pos (if not 0) lost a stop.</summary>
    Private Shared Sub PushCancelled(ByVal user As String, ByVal n As Long, ByVal pos As Long)
        PushDelete(user, "LimitOrderDT", S.LimitOrder.LimitOrderNumber.Alias, n)
        PushInsert(user, "CancelLimitOrderDT", "lo.LimitOrderNumber", n)
        If pos <> 0 Then PushStops(user, pos)
    End Sub

    Private Shared Sub PushStops(ByVal user As String, ByVal pos As Long)
        Dim T = S.Transaction
        PushUpdate(user, "NonSettledTransactionDT", "t.TransactionNumber", T.TransactionNumber, pos, T.StopLoss, T.StopLossLimitNumber, T.StopProfit, T.StopProfitLimitNumber)
    End Sub
#End Region
End Class
