' Message dialog that sets its title on load and closes with DialogResult True on OK.
Imports System.Windows.Controls
Imports System.Windows
Partial Public Class PgMymessage

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = True
    End Sub

    Public Sub PgMymesage_Load() Handles Me.Loaded
        Me.Title = "讯息"
    End Sub

End Class
