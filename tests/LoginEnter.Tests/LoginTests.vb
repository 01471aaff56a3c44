Imports System.Windows
Imports System.Windows.Controls
Imports Xunit

''' <summary>Start, language and login.</summary>
Public Class LoginTests

    <Fact>
    Public Sub StartOpensTheLoginDialogAndKeepsTheMainPageHidden()
        Using w As New World
            ' Starting prints a window line. The top child window is the login dialog, and the
            ' main page stays collapsed until login.
            Assert.Contains("[window] ", w.Printed())
            Assert.IsType(Of LoginIn)(ChildWindow.OpenWindows.Last())
            Assert.Equal(Visibility.Collapsed, w.Main.Visibility)
        End Using
    End Sub

    <Fact>
    Public Sub LanguageButtonsRecaptionTheLoginDialog()
        Using w As New World
            ' Exactly one language button is checked at start.
            Dim chosen = {"layout.RadioButton1", "layout.RadioButton2", "layout.RadioButton3"}.Count(Function(n) w.Find(Of RadioButton)(n).IsChecked = True)
            Assert.Equal(1, chosen)
            ' The words tables and SF.LW.L are numbered differently. RadioButton3 shows index-2
            ' words but sets SF.LW.L to 0, RadioButton2 shows index 0 and sets 2, and RadioButton1
            ' shows index 1 and sets SC.lw to 1.
            w.Run("set layout.RadioButton3 true")
            Assert.Equal(LanguageWord.UserName(2), w.Find(Of TextBlock)("layout.TextBlock1").Text)
            Assert.Equal(0, FXClientUDLL.SF.LW.L)
            w.Run("set layout.RadioButton2 true")
            Assert.Equal(LanguageWord.Demo(0), CStr(w.Find(Of Button)("layout.Button1").Content))
            Assert.Equal(2, FXClientUDLL.SF.LW.L)
            w.Run("set layout.RadioButton1 true")
            Assert.Equal(LanguageWord.Cancel(1), CStr(w.Find(Of Button)("layout.Button3").Content))
            Assert.Equal(1, SC.lw)
        End Using
    End Sub

    <Fact>
    Public Sub DemoLogsInAndTheMainPageShowsUserStateAndClock()
        Using w As New World
            ' A demo login shows the main page and leaves no child window open.
            w.Login()
            Assert.Equal(Visibility.Visible, w.Main.Visibility)
            Assert.Empty(ChildWindow.OpenWindows)
            Assert.Equal("demo", w.Find(Of TextBlock)("Topmen.UserName").Text)
            Dim state As TextBlock = w.Find(Of TextBlock)("Topmen.StateValue")
            ' The connection state reads Good in the current language, in green.
            Assert.Equal(FXClientUDLL.SF.LW.Good(FXClientUDLL.SF.LW.L), state.Text)
            Assert.Equal(Media.Colors.Green, CType(state.Foreground, Media.SolidColorBrush).Color)
            Dim clock As String = w.Find(Of TextBlock)("Topmen.TimeOut").Text
            ' The clock text must change within 1.2 s, so it ticks at least once a second.
            w.Run("wait 1.2")
            Assert.NotEqual(clock, w.Find(Of TextBlock)("Topmen.TimeOut").Text)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheFailureAndKeepsTheDialog()
        Using w As New World
            ' A wrong password prints the failure message, keeps the login dialog on top and
            ' leaves the main page hidden.
            w.Login("demo", "wrong")
            Assert.Contains("[message] 登录不成功", w.Printed())
            Assert.IsType(Of LoginIn)(ChildWindow.OpenWindows.Last())
            Assert.Equal(Visibility.Collapsed, w.Main.Visibility)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyNameSendsNothingAndCancelClearsBothBoxes()
        Using w As New World
            ' With only a password typed, the login button connects nothing even after a second:
            ' w.Main.myc stays Nothing.
            w.Run("set layout.PasswordBox1 demo", "click layout.Button1", "wait 1")
            Assert.Null(w.Main.myc)
            ' Button3 clears both the name box and the password box.
            w.Run("set layout.TextBox1 demo", "click layout.Button3")
            Assert.Equal("", w.Find(Of TextBox)("layout.TextBox1").Text)
            Assert.Equal("", w.Find(Of PasswordBox)("layout.PasswordBox1").Password)
        End Using
    End Sub
End Class
