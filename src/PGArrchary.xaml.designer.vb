Partial Public Class PGArrchary

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents TextBlock1 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock2 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock3 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents PGtxt As Global.System.Windows.Controls.Grid
    Friend WithEvents SPL1 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL2 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL3 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL4 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL5 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL6 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL7 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL8 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL9 As Global.LoginEnter.PGsuq
    Friend WithEvents SPL10 As Global.LoginEnter.PGsuq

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/PGArrchary.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock3 = CType(Me.FindName("TextBlock3"), Global.System.Windows.Controls.TextBlock)
        Me.PGtxt = CType(Me.FindName("PGtxt"), Global.System.Windows.Controls.Grid)
        Me.SPL1 = CType(Me.FindName("SPL1"), Global.LoginEnter.PGsuq)
        Me.SPL2 = CType(Me.FindName("SPL2"), Global.LoginEnter.PGsuq)
        Me.SPL3 = CType(Me.FindName("SPL3"), Global.LoginEnter.PGsuq)
        Me.SPL4 = CType(Me.FindName("SPL4"), Global.LoginEnter.PGsuq)
        Me.SPL5 = CType(Me.FindName("SPL5"), Global.LoginEnter.PGsuq)
        Me.SPL6 = CType(Me.FindName("SPL6"), Global.LoginEnter.PGsuq)
        Me.SPL7 = CType(Me.FindName("SPL7"), Global.LoginEnter.PGsuq)
        Me.SPL8 = CType(Me.FindName("SPL8"), Global.LoginEnter.PGsuq)
        Me.SPL9 = CType(Me.FindName("SPL9"), Global.LoginEnter.PGsuq)
        Me.SPL10 = CType(Me.FindName("SPL10"), Global.LoginEnter.PGsuq)
    End Sub
End Class
