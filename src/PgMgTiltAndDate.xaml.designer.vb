Option Strict On
Option Explicit On
Imports System.Windows.Controls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PgMgTiltAndDate
    Inherits UserControl

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents SPmessage As System.Windows.Controls.StackPanel
    Friend WithEvents TxtTitle As System.Windows.Controls.TextBlock
    Friend WithEvents TxtDate As System.Windows.Controls.TextBlock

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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PgMgTiltAndDate.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.SPmessage = CType(Me.FindName("SPmessage"),System.Windows.Controls.StackPanel)
        Me.TxtTitle = CType(Me.FindName("TxtTitle"),System.Windows.Controls.TextBlock)
        Me.TxtDate = CType(Me.FindName("TxtDate"),System.Windows.Controls.TextBlock)
    End Sub
End Class
