' Menu of buttons that forwards clicks outward. One button shows a PGsetting object held by the
' control. Every other button raises a parameterless event, so the host that subscribes decides
' what each action does.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MenuButton
    Inherits UserControl
    ''' <summary>
    ''' Created along with the control, so repeated Button2 clicks call Show on this same instance.
    ''' </summary>
    Public pgsetting As New PGsetting
    Public pglimter As PgLimter
    ''' <summary>
    ''' None of these events pass arguments, so a subscriber must get any needed state on its own.
    ''' </summary>
    Public Event createLimioder()
    Public Event UpdatePassword()
    Public Event loginout()
    Public Event ReportPrint()
    Public Event mylist()
    Public Event AskNew()
    Private Sub Button2_Click(sender As Object, e As RoutedEventArgs) Handles Button2.Click
        pgsetting.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As RoutedEventArgs) Handles Button3.Click
        RaiseEvent createLimioder()
    End Sub

    Private Sub Button6_Click(sender As Object, e As RoutedEventArgs) Handles Button6.Click
        RaiseEvent UpdatePassword()
    End Sub

    Private Sub Button1_Click(sender As Object, e As RoutedEventArgs) Handles Button1.Click
        RaiseEvent loginout()
    End Sub

    Private Sub Button7_Click(sender As Object, e As RoutedEventArgs) Handles Button7.Click
        RaiseEvent ReportPrint()
    End Sub

    Private Sub Button4_Click(sender As Object, e As RoutedEventArgs) Handles Button4.Click
        ' Even without parentheses, this raises the parameterless mylist event.
        RaiseEvent mylist
    End Sub

    Private Sub Button5_Click(sender As Object, e As RoutedEventArgs) Handles Button5.Click
        RaiseEvent AskNew()
    End Sub
End Class
