' Login form that picks an initial language from the UI culture and relabels itself whenever a
' language radio button is checked. Each choice also writes SC.lw and SF.LW.L for other code to
' read. Clicking Button1 hands the text and password boxes to LoginEvent listeners. Enter steps
' focus from name to password to the button.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports FXClientUDLL
Partial Public Class LoinInU
    Inherits UserControl
    Public WithEvents myc As FXCustomerClient
    Public Event LoginEvent(ByVal tx As TextBox, ByVal pass As PasswordBox)

    Sub New()
        InitializeComponent()

        ' Setting IsChecked here fires that button's Checked handler, so labels and indices are
        ' set during construction. For example, culture zh-CN checks RadioButton2, which calls
        ' ChangeLanguage(0).
        Dim cc As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Select Case cc.Name.Trim
            Case "zh-CN", "zh-CHS"
                RadioButton2.IsChecked = True
            Case Else
                If cc.Name.StartsWith("en") Then
                    RadioButton3.IsChecked = True
                Else
                    RadioButton1.IsChecked = True
                End If
        End Select

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click
        RaiseEvent LoginEvent(TextBox1, PasswordBox1)
    End Sub
    Public Sub TX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter only moves focus and never clicks; an empty field leaves focus where it is.
        If TextBox1.Text = "" Then Exit Sub
        If e.Key = Key.Enter Then PasswordBox1.Focus()
    End Sub
    Public Sub TX2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles PasswordBox1.KeyDown
        If PasswordBox1.Password = "" Then Exit Sub
        If e.Key = Key.Enter Then Button1.Focus()

    End Sub
    Public Sub RadioButton1_Check(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadioButton1.Checked
        ChangeLanguage(1)
        SC.lw = 1
        ' SF.LW.L is numbered differently from SC.lw: RadioButton1 gives 1/1, RadioButton2 gives
        ' 0/2, RadioButton3 gives 2/0.
        SF.LW.L = 1
    End Sub

    Public Sub RadioButton2_Check(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadioButton2.Checked
        ChangeLanguage(0)
        SC.lw = 0
        SF.LW.L = 2
    End Sub

    Public Sub RadioButton3_Check(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles RadioButton3.Checked
        ChangeLanguage(2)
        SC.lw = 2
        SF.LW.L = 0
    End Sub
    Public Sub ChangeLanguage(ByVal t As Integer)
        TextBlock1.Text = LanguageWord.UserName(t)
        TextBlock2.Text = LanguageWord.PassWord(t)
        Button1.Content = LanguageWord.Demo(t)
        Button2.Content = LanguageWord.Real(t)
        Button3.Content = LanguageWord.Cancel(t)
    End Sub
    ''' <summary>
    ''' Clears both inputs without raising any login event.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button3.Click
        TextBox1.Text = ""
        PasswordBox1.Password = ""
    End Sub

End Class
