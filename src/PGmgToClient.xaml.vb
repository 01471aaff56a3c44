' Window whose title is replaced by its pgTitle field once it loads.
Imports System.Windows.Controls
Imports System.Windows

Public Class PGmgToClient
    Public pgTitle As String
    Public Sub PGmgToClient_Load() Handles Me.Loaded
        Me.Title = pgTitle
    End Sub
    
End Class
