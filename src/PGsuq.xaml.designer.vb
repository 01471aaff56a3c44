Partial Public Class PGsuq

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents TxtProduct As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock2 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents PtUp As Global.System.Windows.Shapes.Path
    Friend WithEvents PtDown As Global.System.Windows.Shapes.Path
    Friend WithEvents TxtBuy As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock5 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TxtSell As Global.System.Windows.Controls.TextBlock
    Friend WithEvents GHL As Global.System.Windows.Controls.Grid
    Friend WithEvents TextBlock7 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock8 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock9 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock10 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents GHL1 As Global.System.Windows.Controls.Grid
    Friend WithEvents TextBlock3 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock11 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock12 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock13 As Global.System.Windows.Controls.TextBlock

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/PGsuq.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.TxtProduct = CType(Me.FindName("TxtProduct"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"), Global.System.Windows.Controls.TextBlock)
        Me.PtUp = CType(Me.FindName("PtUp"), Global.System.Windows.Shapes.Path)
        Me.PtDown = CType(Me.FindName("PtDown"), Global.System.Windows.Shapes.Path)
        Me.TxtBuy = CType(Me.FindName("TxtBuy"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock5 = CType(Me.FindName("TextBlock5"), Global.System.Windows.Controls.TextBlock)
        Me.TxtSell = CType(Me.FindName("TxtSell"), Global.System.Windows.Controls.TextBlock)
        Me.GHL = CType(Me.FindName("GHL"), Global.System.Windows.Controls.Grid)
        Me.TextBlock7 = CType(Me.FindName("TextBlock7"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock8 = CType(Me.FindName("TextBlock8"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock9 = CType(Me.FindName("TextBlock9"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock10 = CType(Me.FindName("TextBlock10"), Global.System.Windows.Controls.TextBlock)
        Me.GHL1 = CType(Me.FindName("GHL1"), Global.System.Windows.Controls.Grid)
        Me.TextBlock3 = CType(Me.FindName("TextBlock3"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock11 = CType(Me.FindName("TextBlock11"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock12 = CType(Me.FindName("TextBlock12"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock13 = CType(Me.FindName("TextBlock13"), Global.System.Windows.Controls.TextBlock)
    End Sub
End Class
