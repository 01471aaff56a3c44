Partial Public Class FrmMessage

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents TextBlock1 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents OKButton As Global.System.Windows.Controls.Button

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/FrmMessage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"), Global.System.Windows.Controls.TextBlock)
        Me.OKButton = CType(Me.FindName("OKButton"), Global.System.Windows.Controls.Button)
    End Sub
End Class
