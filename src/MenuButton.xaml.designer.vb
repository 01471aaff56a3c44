<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MenuButton

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents Button1 As Global.System.Windows.Controls.Button
    Friend WithEvents Button2 As Global.System.Windows.Controls.Button
    Friend WithEvents Button3 As Global.System.Windows.Controls.Button
    Friend WithEvents Button4 As Global.System.Windows.Controls.Button
    Friend WithEvents Button5 As Global.System.Windows.Controls.Button
    Friend WithEvents Button6 As Global.System.Windows.Controls.Button
    Friend WithEvents Button7 As Global.System.Windows.Controls.Button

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/MenuButton.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Button1 = CType(Me.FindName("Button1"), Global.System.Windows.Controls.Button)
        Me.Button2 = CType(Me.FindName("Button2"), Global.System.Windows.Controls.Button)
        Me.Button3 = CType(Me.FindName("Button3"), Global.System.Windows.Controls.Button)
        Me.Button4 = CType(Me.FindName("Button4"), Global.System.Windows.Controls.Button)
        Me.Button5 = CType(Me.FindName("Button5"), Global.System.Windows.Controls.Button)
        Me.Button6 = CType(Me.FindName("Button6"), Global.System.Windows.Controls.Button)
        Me.Button7 = CType(Me.FindName("Button7"), Global.System.Windows.Controls.Button)
    End Sub
End Class
