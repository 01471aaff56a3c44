Imports System.Diagnostics
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports FXClientUDLL
Imports Xunit

''' <summary>The main screen's figures, quotes and connection state.</summary>
Public Class MainScreenTests

    <Fact>
    Public Sub MainScreenShowsDemosPositionsOrdersAndAccountFigures()
        Using w As New World
            w.Login()
            Dim open As Silverlight.DataTable = SC.myc.NonSettledTransactionDTI
            ' The open-positions grid mirrors NonSettledTransactionDTI row for row, and the demo
            ' data must hold at least one position.
            Dim grid As List(Of Object) = World.Rows(w.Find(Of DataGrid)("NonSettled2"))
            Assert.True(grid.Count > 0)
            Assert.Equal(open.Rows.Count, grid.Count)
            Dim interest As Decimal = 0
            For Each item As Object In grid
                Assert.Equal("demo", CStr(World.Cell(item, SF.FXSO.Transaction.User_id.Alias)))
                Dim buy As Boolean = World.Cell(item, SF.FXSO.Transaction.BuyorSell.Alias)
                ' The Pliq column names the side that would close the position: Sell for a buy,
                ' Buy for a sell.
                Assert.Equal(If(buy, "Sell", "Buy"), CStr(World.Cell(item, AliasString.Pliq)))
                Assert.NotEqual(DBNull.Value, World.Cell(item, AliasString.PandL))
                Assert.NotEqual(DBNull.Value, World.Cell(item, AliasString.NowPrice))
                ' Sums the grid's interest. A zero total would mean the interest column was never
                ' filled.
                interest += World.Cell(item, AliasString.Interest)
            Next
            Assert.NotEqual(0D, interest)
            ' Every other grid holds as many rows as its source table. The count grid has one row
            ' per open position.
            Assert.Equal(SC.myc.SettledTransactionDTI.Rows.Count, World.Rows(w.Find(Of DataGrid)("SettledCTransaction")).Count)
            Assert.Equal(SC.myc.LimitOrderDTI.Rows.Count, World.Rows(w.Find(Of DataGrid)("NewLimter")).Count)
            Assert.Equal(SC.myc.OKLimitOrderDTI.Rows.Count, World.Rows(w.Find(Of DataGrid)("OrderLimit")).Count)
            Assert.Equal(SC.myc.CancelLimitOrderDT.Rows.Count, World.Rows(w.Find(Of DataGrid)("CanelLimit")).Count)
            Assert.Equal(SC.myc.TodayTransactionDTI.Rows.Count, World.Rows(w.Find(Of DataGrid)("TodayOrder")).Count)
            Assert.Equal(open.Rows.Count, World.Rows(w.Find(Of DataGrid)("NonSettledCount")).Count)

            Dim client As Silverlight.DataRow = SC.myc.ClientDT.Rows(0)
            Dim realised As Decimal = 0
            For i As Integer = 0 To SC.myc.SettledTransactionDTI.Rows.Count - 1
                realised += SC.myc.SettledTransactionDTI.Rows(i)(SF.FXSO.SettledPosition.PandL.Alias)
            Next
            Dim account As Object = World.Rows(w.Find(Of DataGrid)("UserAge")).Single()
            Assert.Equal(CDec(client(SF.FXSO.clientUser.PreBalance.Alias)), CDec(World.Cell(account, "PreBalance")))
            ' Deposit is money in minus money out, e.g. 1000 in and 200 out shows 800.
            Assert.Equal(CDec(client(SF.FXSO.clientUser.InDeposit.Alias) - client(SF.FXSO.clientUser.OutDeposit.Alias)), CDec(World.Cell(account, "Deposit")))
            Assert.Equal(CDec(client(SF.FXSO.clientUser.MarginRequired.Alias)), CDec(World.Cell(account, "MarginRequired")))
            ' The account interest and P&L are the rounded sums of the open rows' interest and of
            ' the settled rows' realised P&L.
            Assert.Equal(Math.Round(interest, 2), CDec(World.Cell(account, "Interest")))
            Assert.Equal(Math.Round(realised, 2), CDec(World.Cell(account, "PandL")))
        End Using
    End Sub

    <Fact>
    Public Sub QuotePanelsAndTilesFollowTheServersTicks()
        Using w As New World
            w.Login()
            Dim panel As PgLLg = w.Find(Of PgLLg)("pgllg3")
            Assert.Equal(Helper.GetCurrencyDisplay("LLGUSD"), panel.ProductName.Text)
            Dim colours As New List(Of String)
            Dim previous As Decimal = panel.mybid
            ' On each row update of this panel's product that changes the bid, records whether the
            ' colour matched the move: red for a fall, green for a rise, anything else "wrong".
            ' previous then moves on, so each change is judged against the one before it.
            AddHandler SC.myc.IDataTableRowAfterUpdate,
                Sub(dr As Silverlight.DataRow, index As Integer, column As String)
                    If index = panel.productIndex AndAlso panel.mybid <> previous Then
                        Dim c As Color = CType(panel.TextBlock2.Foreground, SolidColorBrush).Color
                        colours.Add(If(c = Colors.Red AndAlso panel.mybid < previous, "fall", If(c = Colors.Green AndAlso panel.mybid > previous, "rise", "wrong")))
                        previous = panel.mybid
                    End If
                End Sub
            Dim first As String = panel.TextBlock1.Text & panel.TextBlock2.Text
            ' Waits up to 15 s for the displayed price to change, then for at least one recorded
            ' move.
            Assert.True(w.WaitFor(Function() panel.TextBlock1.Text & panel.TextBlock2.Text <> first, 15))
            w.WaitFor(Function() colours.Count > 0, 15)
            Assert.NotEmpty(colours)
            Assert.DoesNotContain("wrong", colours)
            Dim i As Integer = panel.productIndex
            ' The panel shows the bid as GetFront and GetBack joined, e.g. "1.23" and "45" read as
            ' 1.2345.
            Assert.Equal(SC.CF.GetFront(i, panel.mybid) & SC.CF.GetBack(i, panel.mybid), panel.TextBlock1.Text & panel.TextBlock2.Text)

            ' Tiles SPL1 to SPL10 show the first ten products in PriceDTI order.
            For t As Integer = 0 To 9
                Dim tile As PGsuq = w.Find(Of PGsuq)("pgarry.SPL" & (t + 1))
                Assert.Equal(Helper.GetCurrencyDisplay(SC.myc.PriceDTI.Rows(t)(SF.FXSO.Product.ProductName.Alias)), tile.TxtProduct.Text)
            Next
            ' Clicking the second tile opens a window titled with that product.
            w.Run("click pgarry.SPL2.TxtProduct")
            Assert.Contains("[window] " & Helper.GetCurrencyDisplay(Helper.ArrayProductE(1)), w.Printed())
            Dim askHigh As Decimal = SC.CF.GetBuySellHighLowPrice(1, True, False)
            Assert.Equal(SC.CF.GetFront(1, askHigh) & SC.CF.GetBack(1, askHigh), w.Find(Of TextBlock)("TextBlock11").Text)
            ' The wait result is not asserted, so a quiet market does not fail this step. The 0.2
            ' s pause lets the display catch up before the recheck.
            w.WaitFor(Function() SC.CF.GetBuySellHighLowPrice(1, True, False) <> askHigh, 30)
            w.Run("wait 0.2")
            askHigh = SC.CF.GetBuySellHighLowPrice(1, True, False)
            Assert.Equal(SC.CF.GetFront(1, askHigh) & SC.CF.GetBack(1, askHigh), w.Find(Of TextBlock)("TextBlock11").Text)
        End Using
    End Sub

    <Fact>
    Public Sub StoppedServerOrSecondLoginDisconnects()
        Using w As New World
            w.Login()
            Dim state As TextBlock = w.Find(Of TextBlock)("Topmen.StateValue")
            ' Starts a second copy of the host, which reads commands from its standard input and
            ' logs in as demo too.
            Dim other As New ProcessStartInfo("dotnet", """" & Path.Combine(AppContext.BaseDirectory, "Host.dll") & """")
            other.RedirectStandardInput = True
            other.RedirectStandardOutput = True
            other.UseShellExecute = False
            Using second As Process = Process.Start(other)
                second.StandardInput.Write("set layout.TextBox1 demo" & vbLf & "set layout.PasswordBox1 demo" & vbLf & "click layout.Button1" & vbLf & "wait 3" & vbLf & "quit" & vbLf)
                second.StandardInput.Close()
                ' The second login makes the first window print the login error.
                Assert.True(w.WaitFor(Function() w.Printed().Contains("[message] " & LanguageWord.LoginError(SC.lw)), 20))
                second.WaitForExit()
            End Using
            ' The first session then shows Disconnected in red within 10 s.
            Assert.True(w.WaitFor(Function() state.Text = SF.LW.Disconnected(SF.LW.L), 10))
            Assert.Equal(Colors.Red, CType(state.Foreground, SolidColorBrush).Color)
        End Using
        Using w As New World
            w.Login()
            ' Stopping the server directly has the same effect on a fresh session.
            World.StopServer()
            Dim state As TextBlock = w.Find(Of TextBlock)("Topmen.StateValue")
            Assert.True(w.WaitFor(Function() state.Text = SF.LW.Disconnected(SF.LW.L), 10))
            Assert.Equal(Colors.Red, CType(state.Foreground, SolidColorBrush).Color)
        End Using
    End Sub
End Class
