<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ReportPrint

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents TextBlock1 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents DatePicker1 As Global.System.Windows.Controls.DatePicker
    Friend WithEvents TextBlock2 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents DatePicker2 As Global.System.Windows.Controls.DatePicker
    Friend WithEvents PrintOut As Global.System.Windows.Controls.Button
    Friend WithEvents Button1 As Global.System.Windows.Controls.Button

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/ReportPrint.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"), Global.System.Windows.Controls.TextBlock)
        Me.DatePicker1 = CType(Me.FindName("DatePicker1"), Global.System.Windows.Controls.DatePicker)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"), Global.System.Windows.Controls.TextBlock)
        Me.DatePicker2 = CType(Me.FindName("DatePicker2"), Global.System.Windows.Controls.DatePicker)
        Me.PrintOut = CType(Me.FindName("PrintOut"), Global.System.Windows.Controls.Button)
        Me.Button1 = CType(Me.FindName("Button1"), Global.System.Windows.Controls.Button)
    End Sub
End Class
