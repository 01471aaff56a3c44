Partial Public Class PGprossBar

    Friend WithEvents Storyboard1 As Global.System.Windows.Media.Animation.Storyboard
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents Rectangle1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents Ellipse1 As Global.System.Windows.Shapes.Ellipse
    Friend WithEvents TextBlock1 As Global.System.Windows.Controls.TextBlock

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/PGprossBar.xaml", Global.System.UriKind.Relative))
        Me.Storyboard1 = CType(Me.FindName("Storyboard1"), Global.System.Windows.Media.Animation.Storyboard)
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Rectangle1 = CType(Me.FindName("Rectangle1"), Global.System.Windows.Shapes.Rectangle)
        Me.Ellipse1 = CType(Me.FindName("Ellipse1"), Global.System.Windows.Shapes.Ellipse)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"), Global.System.Windows.Controls.TextBlock)
    End Sub
End Class
