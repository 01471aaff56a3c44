<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TopMenu
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents User As System.Windows.Controls.TextBlock
    Friend WithEvents UserName As System.Windows.Controls.TextBlock
    Friend WithEvents State As System.Windows.Controls.TextBlock
    Friend WithEvents StateValue As System.Windows.Controls.TextBlock
    Friend WithEvents TimeOut As System.Windows.Controls.TextBlock

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True

        'Load the XAML resources for this component
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/TopMenu.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.User = CType(Me.FindName("User"), System.Windows.Controls.TextBlock)
        Me.UserName = CType(Me.FindName("UserName"), System.Windows.Controls.TextBlock)
        Me.State = CType(Me.FindName("State"), System.Windows.Controls.TextBlock)
        Me.StateValue = CType(Me.FindName("StateValue"), System.Windows.Controls.TextBlock)
        Me.TimeOut = CType(Me.FindName("TimeOut"), System.Windows.Controls.TextBlock)
    End Sub
End Class
