Imports FXClientUDLL
Imports Xunit

''' <summary>
''' The price rules the main screen, deals and statement rest on, checked against the tables the
''' server sent: the spread split between bid and ask, the floating P&L of each open position
''' (closing side, contract size, conversion to the account currency) and its interest.
''' </summary>
Public Class CalculationTests

    ''' <summary>
    ''' Recomputes the bid, ask, floating P&amp;L and interest of every open position of the demo
    ''' account from the raw tables and compares them with CurrencyFunction. It needs at least one
    ''' open position quoted in JPY.
    ''' </summary>
    <Fact>
    Public Sub OpenPositionFiguresFollowSpreadContractCrossAndInterestRules()
        Using w As New World
            w.Login()
            Dim cf As CurrencyFunction = SC.CF
            Dim prices As Silverlight.DataTable = SC.myc.PriceDTI
            Dim T = SF.FXSO.Transaction
            Dim checkedCross As Boolean = False
            For r As Integer = 0 To SC.myc.NonSettledTransactionDTI.Rows.Count - 1
                Dim dr As Silverlight.DataRow = SC.myc.NonSettledTransactionDTI.Rows(r)
                Dim i As Integer = cf.GetProductIndex(dr(T.Product.Alias))
                ' Row i of PriceDTI and row i of ProductSettingDTI are both taken as this
                ' product's row, so the two tables must list products in the same order. Digit 2
                ' gives a point of 0.01.
                Dim point As Decimal = CDec(10 ^ -CInt(prices.Rows(i)("Digit")))
                Dim spread As Integer = SC.myc.ProductSettingDTI.Rows(i)("Spread")
                Dim source As Decimal = prices.Rows(i)("Price")
                ' The spread splits unevenly and the ask takes the odd point. With spread 5, price
                ' 100.00 and point 0.01, the bid is 99.98 (2 points down) and the ask is 100.03 (3
                ' points up).
                Dim bid As Decimal = source - (spread \ 2) * point
                Dim ask As Decimal = source + (spread - spread \ 2) * point
                Assert.Equal(bid, cf.GetBuySellPrice(i, False))
                Assert.Equal(ask, cf.GetBuySellPrice(i, True))

                Dim buy As Boolean = dr(T.BuyorSell.Alias)
                Dim lots As Decimal = dr(T.NonSettledLots.Alias)
                ' A buy closes at the bid and a sell at the ask. A buy at 1.2000 with bid 1.2050,
                ' 2 lots and contract size 100000 gives 1000.
                Dim pandl As Decimal = If(buy, bid - dr(T.Price.Alias), dr(T.Price.Alias) - ask) * lots * prices.Rows(i)("ContractSize")
                Dim product As String = dr(T.Product.Alias)
                ' JPY-quoted profit is divided by the USDJPY price: 15000 at 150 gives 100.
                If product.EndsWith("JPY") Then
                    pandl /= prices.Rows(cf.GetProductIndex("USDJPY"))("Price")
                    checkedCross = True
                End If
                Assert.Equal(Math.Round(pandl, 2), cf.GetPandLFromMarket(dr, cf.GetGroup))

                Dim days As Integer = (cf.SystemDate.Date - CDate(dr(T.SystemDate.Alias)).Date).Days
                Dim rate As Decimal = 0
                For Each g As Silverlight.DataRow In SC.myc.InterestGroupDTI.Rows
                    ' The last matching interest row wins. With no match the rate stays 0.
                    If g("ProductName") = product Then rate = g(If(buy, "BuyInterest", "SellInterest"))
                Next
                ' Days are clamped at zero. For example, 3 days × 2 lots × rate 1.5 gives 9.00.
                Assert.Equal(Math.Round(Math.Max(days, 0) * lots * rate, 2), cf.GetInterest(dr, cf.GetInterestGroup))
            Next
            Assert.True(checkedCross)
            ' An unknown product yields -1 rather than an exception.
            Assert.Equal(-1, cf.GetProductIndex("XXXYYY"))
        End Using
    End Sub
End Class
