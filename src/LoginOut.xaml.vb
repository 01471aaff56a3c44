' Logout confirmation dialog. OK closes the connection under SC.myc and then, only inside a
' browser page, navigates to the login page. Cancel closes it with a false result.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Browser
Partial Public Class LoginOut
    Inherits ChildWindow
    ''' <summary>
    ''' Both fields are read from SC.PGmain once, when the window is constructed.
    ''' </summary>
    Public loginin As LoginIn = SC.PGmain.login
    Public mp As MainPage = SC.PGmain
    Public Sub New()
        InitializeComponent()
    End Sub

    ' Executes when the user clicks the OK button.
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles OKButton.Click
        SC.myc.CloseConnection()

        ' Out of browser, no navigation happens after the connection closes.
        If (Not Application.Current.IsRunningOutOfBrowser) Then
            HtmlPage.Window.Navigate(New Uri("LoginEnterTestPage.aspx", UriKind.Relative))
        End If

    End Sub

    ' Executes when the user clicks the Cancel button.
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CancelButton.Click

        Me.DialogResult = False
    End Sub

    Public Sub LoginOut_Loaded() Handles Me.Loaded
        TextBlock1.Text = LanguageWord.loginout(SC.lw)
        ' The body text follows SC.lw, but the title is a fixed literal.
        Me.Title = "登出"
    End Sub
End Class
