Imports System.Windows.Controls
Imports FXClientUDLL
Imports FXClientUDLL.InfoSys
Imports Xunit

''' <summary>The account statement report.</summary>
Public Class StatementTests

    ''' <summary>
    ''' Gives the yyyy-MM-dd form that both the typed date actions and the query operators take
    ''' here.
    ''' </summary>
    Private Shared Function Iso(ByVal d As Date) As String
        Return d.ToString("yyyy-MM-dd")
    End Function

    ''' <summary>The printed line holding transaction number tn.</summary>
    Private Shared Function LineOf(ByVal page As String(), ByVal tn As Object) As String
        ' Single needs exactly one line with the number between pipe separators and throws on none
        ' or several; the separators also keep 12 from matching 112.
        Return page.Single(Function(l) l.Contains(" | " & tn.ToString() & " | "))
    End Function

    ''' <summary>
    ''' Prints the statement for the three days before the system date and checks every settled
    ''' pair, open position and account figure against what the server returns for the same range.
    ''' </summary>
    <Fact>
    Public Sub StatementOfTheLastThreeDaysPrintsWhatTheServerHolds()
        Using w As New World
            w.Login()
            Dim sysDate As Date = SC.CF.SystemDate
            ' The range is fd through td inclusive, three days ending on the day before the system
            ' date.
            Dim fd As Date = sysDate.AddDays(-3), td As Date = sysDate.AddDays(-1)
            w.Run("click TButton.Button7")
            ' A start on the end, or an end after the day before the system date, prints nothing.
            w.Run("set DatePicker1 " & Iso(td), "set DatePicker2 " & Iso(td), "click PrintOut")
            w.Run("set DatePicker1 " & Iso(fd), "set DatePicker2 " & Iso(sysDate), "click PrintOut")
            ' ReportTo is still absent after both refused prints.
            Assert.Null(w.Find(Of Object)("ReportTo"))
            w.Printed()
            w.Run("set DatePicker1 " & Iso(fd), "set DatePicker2 " & Iso(td), "click PrintOut")
            Assert.Contains("[window]", w.Printed())
            ' The report is split on line feeds and trailing spaces are trimmed, so the EndsWith
            ' checks line up with the last column.
            Dim page As String() = w.Find(Of Object)("ReportTo").ToString().Split(CChar(vbLf)).Select(Function(l) l.TrimEnd()).ToArray()
            Dim text As String = String.Join(vbLf, page)
            Dim lang As Integer = SF.LW.L
            ' Lines before the NonSettledContract heading form the settled section, and the
            ' heading and everything after it form the open section.
            Dim k As Integer = Array.IndexOf(page, SF.LW.NonSettledContract(lang))
            Dim settled As String() = page.Take(k).ToArray(), open As String() = page.Skip(k).ToArray()
            Assert.Contains(SF.LW.User_id(lang) & ":demo", text)
            Assert.Contains(CStr(fd), text)
            Assert.Contains(CStr(td), text)
            ' rc queries the server directly, giving the figures the report must match.
            Dim rc = SC.myc.RC

            ' settled pairs of the range: lots on both rows, prices, P&L and commission on the later number
            Dim P = SF.FXSO.SettledPosition
            Dim sw As New ISSelectArray
            For Each f In {P.BuyTransactionNumber, P.SellTransactionNumber, P.Lots, P.PandL, P.DayCommission, P.NightCommission, P.ForeignBuyTransaction.Price, P.ForeignSellTransaction.Price, P.ForeignBuyTransaction.Product}
                sw.Add(f)
            Next
            Dim cw As New ISConcatAnd
            ' The two le operators read as fd <= SystemDate and SystemDate <= td, so both ends are
            ' included.
            cw.Add(New ISOperator(Iso(fd), P.SystemDate, OperatorType.le))
            cw.Add(New ISOperator(P.SystemDate, Iso(td), OperatorType.le))
            cw.Add(New ISOperator(P.ForeignBuyTransaction.User_id, "demo"))
            Dim sp = rc.Query(sw, cw)
            Assert.True(sp.Rows.Count >= 2)
            Dim pl As Decimal = 0
            For Each r As Silverlight.DataRow In sp.Rows
                Dim b As Long = r(P.BuyTransactionNumber.Alias), s As Long = r(P.SellTransactionNumber.Alias)
                Dim fmt As String = SC.CF.CurrencyFormat(r(P.ForeignBuyTransaction.Product.Alias))
                Dim lots As String = CDec(r(P.Lots.Alias)).ToString("0.0")
                Dim later As String = LineOf(settled, Math.Max(b, s))
                Assert.EndsWith(" | " & CDec(r(P.DayCommission.Alias) + r(P.NightCommission.Alias)).ToString("0.00") & " | " & CDec(r(P.PandL.Alias)).ToString("0.00"), later)
                ' Prices are formatted with the product's currency format, while lots use one
                ' decimal.
                Assert.Contains(" | " & CDec(r(P.ForeignBuyTransaction.Price.Alias)).ToString(fmt) & " | ", LineOf(settled, b))
                Assert.Contains(" | " & CDec(r(P.ForeignSellTransaction.Price.Alias)).ToString(fmt) & " | ", LineOf(settled, s))
                Assert.Contains(" | " & lots & " |", LineOf(settled, b))
                Assert.Contains(" | " & lots & " |", LineOf(settled, s))
                pl += r(P.PandL.Alias)
            Next

            ' positions open at the end date
            Dim H = SF.FXSO.TransactionNonSettledHistory
            sw = New ISSelectArray
            For Each f In {H.TransactionNumber, H.NonSettledLots, H.Price, H.Interest, H.FloatPandL, H.ForeignTransaction.Price, H.ForeignTransaction.Product}
                sw.Add(f)
            Next
            cw = New ISConcatAnd
            ' Open positions are taken as held on the end date td only.
            cw.Add(New ISOperator(H.SystemDate, Iso(td)))
            cw.Add(New ISOperator(H.ForeignTransaction.User_id, "demo"))
            Dim op = rc.Query(sw, cw)
            Assert.True(op.Rows.Count >= 2)
            Dim floating As Decimal = 0
            For Each r As Silverlight.DataRow In op.Rows
                Dim fmt As String = SC.CF.CurrencyFormat(r(H.ForeignTransaction.Product.Alias))
                Dim line As String = LineOf(open, r(H.TransactionNumber.Alias))
                Assert.Contains(" | " & CDec(r(H.NonSettledLots.Alias)).ToString("0.0") & " | ", line)
                ' An open line ends with the trade price, the price on td, interest and floating
                ' P&L, in that order.
                Assert.EndsWith(" | " & CDec(r(H.ForeignTransaction.Price.Alias)).ToString(fmt) & " | " & CDec(r(H.Price.Alias)).ToString(fmt) & " | " &
                                CDec(r(H.Interest.Alias)).ToString("0.00") & " | " & CDec(r(H.FloatPandL.Alias)).ToString("0.00"), line)
                floating += r(H.FloatPandL.Alias)
            Next

            ' the account block: opening balance of the start date, sums over the range
            Dim U = SF.FXSO.ClientUserHistory
            sw = New ISSelectArray
            For Each f In {U.SystemDate, U.PreBalance, U.InDeposit, U.OutDeposit, U.NetAdjust, U.PandL, U.Interest, U.DayCommissionValue, U.NightCommissionValue, U.MarginRequired}
                sw.Add(f)
            Next
            cw = New ISConcatAnd
            cw.Add(New ISOperator(Iso(fd), U.SystemDate, OperatorType.le))
            cw.Add(New ISOperator(U.SystemDate, Iso(td), OperatorType.le))
            cw.Add(New ISOperator(U.User_id, "demo"))
            Dim days = rc.Query(sw, cw).Rows.Cast(Of Silverlight.DataRow)().OrderBy(Function(r) CDate(r(U.SystemDate.Alias))).ToList()
            ' There is one history row per day, so fd through td gives three rows, and ordering
            ' puts the start date first.
            Assert.Equal(3, days.Count)
            Dim sum = Function(f As ISField) days.Sum(Function(r) CDec(r(f.Alias)))
            ' The opening balance comes from the first day only, while the other figures are sums
            ' over all three days.
            Dim pre As Decimal = days(0)(U.PreBalance.Alias)
            Dim deposit As Decimal = sum(U.InDeposit) - sum(U.OutDeposit)
            Dim commission As Decimal = sum(U.DayCommissionValue) + sum(U.NightCommissionValue)
            ' For example, pre 1000, P&L 50, net deposit 200, adjustment 0 and commission 10 give
            ' a balance of 1240.
            Dim balance As Decimal = pre + sum(U.PandL) + deposit + sum(U.NetAdjust) - commission
            Dim equity As Decimal = balance + floating + sum(U.Interest)
            ' The margin comes from the last day, days(2), not a sum.
            Dim margin As Decimal = days(2)(U.MarginRequired.Alias)
            ' Settled P&L from the position pairs must equal the summed daily P&L.
            Assert.Equal(pl, sum(U.PandL))
            For Each kv In New (String, Decimal)() {(SF.LW.PreBalance(lang), pre), (SF.LW.PandL(lang), sum(U.PandL)), (SF.LW.NetDeposit(lang), deposit),
                            (SF.LW.Adjustment(lang), sum(U.NetAdjust)), (SF.LW.Interest(lang), sum(U.Interest)), (SF.LW.Commission(lang), commission),
                            (SF.LW.Balance(lang), balance), (SF.LW.FloatingPandL(lang), floating), (SF.LW.Equity(lang), equity),
                            (SF.LW.MarginRequired(lang), margin), (SF.LW.ValidMargin(lang), equity - margin)}
                ' Each label is followed by its value to two decimals; valid margin is equity
                ' minus margin.
                Assert.Contains(kv.Item1 & " | " & kv.Item2.ToString("0.00"), text)
            Next
        End Using
    End Sub
End Class
