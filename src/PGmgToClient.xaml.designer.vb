Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PGmgToClient
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents TxtContent As System.Windows.Controls.TextBox
    Friend WithEvents TxtShowDT As System.Windows.Controls.TextBlock

    Private _contentLoaded As Boolean

    ''' <summary>
    ''' InitializeComponent
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PGmgToClient.xaml", System.UriKind.Relative))
        Me.TxtContent = CType(Me.FindName("TxtContent"),System.Windows.Controls.TextBox)
        Me.TxtShowDT = CType(Me.FindName("TxtShowDT"),System.Windows.Controls.TextBlock)
    End Sub
End Class
