Imports System.Windows.Controls

Partial Public Class UpdatePD
    Inherits ChildWindow

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click
        ' Stored password comes from the first row of the client table, by the password column
        ' alias.
        Dim oldpassword As String = SC.myc.ClientDT.Rows(0).Item(SC.FXSO.clientUser.Password.Alias)
        Dim change As New FXClientUDLL.FXMessageG.ChangePassowrd
        ' Any null field ends the handler silently, leaving the dialog open.
        If TxtOldPass.Text Is Nothing Then
            Exit Sub
        End If
        If NewPassWord.Password Is Nothing Then
            Exit Sub
        End If
        If ComfirPW.Password Is Nothing Then
            Exit Sub
        End If
        ' Three checks in order: old entry matches stored, new differs from old, confirmation
        ' equals new; any failure exits without feedback.
        If Me.TxtOldPass.Text.Equals(oldpassword) = False Then
            Exit Sub
        Else
            If Me.NewPassWord.Password.Equals(Me.TxtOldPass.Text) Then
                Exit Sub
            Else
                If Me.ComfirPW.Password.Equals(Me.NewPassWord.Password) = False Then
                    Exit Sub
                Else
                    change.password = NewPassWord.Password
                    ' The locally held password is updated before the change message is sent.
                    SC.myc.Password = NewPassWord.Password
                    SC.myc.Send(change)
                    ' Setting DialogResult closes the child window.
                    Me.DialogResult = True
                End If
            End If
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        ' Closes without sending anything.
        Me.DialogResult = False
    End Sub

    Public Sub UpdatePassword_Load(ByVal sender As Object, ByVal t As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Title is set at load time, not in markup.
        Title = "修改密码"
    End Sub

End Class
