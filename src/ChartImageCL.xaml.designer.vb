Partial Public Class ChartImageCL

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents BtnTool As Global.System.Windows.Controls.Button
    Friend WithEvents BdMark As Global.System.Windows.Controls.Border
    Friend WithEvents MyChartImage As Global.System.Windows.Controls.Image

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/ChartImageCL.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.BtnTool = CType(Me.FindName("BtnTool"), Global.System.Windows.Controls.Button)
        Me.BdMark = CType(Me.FindName("BdMark"), Global.System.Windows.Controls.Border)
        Me.MyChartImage = CType(Me.FindName("MyChartImage"), Global.System.Windows.Controls.Image)
    End Sub
End Class
