Imports System.Windows.Controls
Imports FXClientUDLL
Imports Xunit

''' <summary>The Settings dialog.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' OK stores the chosen default lots in the client row and presets them in the deal window,
    ''' while Cancel leaves the stored value alone.
    ''' </summary>
    <Fact>
    Public Sub SettingsStoresTheDefaultDealLotsOnOkAndNothingOnCancel()
        Using w As New World
            w.Login()
            Dim row As Silverlight.DataRow = SC.myc.ClientDT.Rows(0)
            Dim lots As String = SF.FXSO.clientUser.SettingDealLots.Alias
            w.Run("click TButton.Button2")
            Assert.Contains("[window] Settings", w.Printed())
            Assert.Equal(CDec(row(lots)), CDec(w.Find(Of TextBox)("TxtDealLots").Text))
            Dim chosen As Decimal = If(CDec(row(lots)) = 2D, 3D, 2D)
            w.Run("set TxtDealLots " & chosen, "set CbDealType Buy", "click OKButton")
            Assert.Equal(chosen, CDec(row(lots)))
            Assert.DoesNotContain(w.Main.pgsett, ChildWindow.OpenWindows)

            ' Opening the deal window from pgllg4 must preselect the stored lots and have
            ' RadioButton1 checked after deal type Buy was chosen.
            w.Run("click pgllg4.TextBlock2")
            Assert.Equal(chosen, CDec(w.Main.pgdeal.cbLots.SelectedItem))
            Assert.True(w.Main.pgdeal.RadioButton1.IsChecked)
            w.Main.pgdeal.Close()

            ' Typing 1 then cancelling must leave chosen stored.
            w.Run("click TButton.Button2", "set TxtDealLots 1", "click CancelButton")
            Assert.Equal(chosen, CDec(row(lots)))
        End Using
    End Sub
End Class
