' Copies its title, date text and pgcontent into one PGmgToClient window that it keeps and reuses,
' then shows it. pgTitle is set as well, because that window replaces its title with pgTitle when
' it loads.
Imports System.Windows.Controls
Imports System.Windows


Public Class PgMgTiltAndDate
    Public pgmgclient As New PGmgToClient
    Public pgcontent As String


    Public Sub TxtTile_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        pgmgclient.Title = Me.TxtTitle.Text
        pgmgclient.TxtShowDT.Text = Me.TxtDate.Text
        pgmgclient.TxtContent.Text = Me.pgcontent
        pgmgclient.pgTitle = Me.TxtTitle.Text
        pgmgclient.Show()

    End Sub

End Class
