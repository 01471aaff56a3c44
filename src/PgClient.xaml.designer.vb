Partial Public Class PgClient

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents TabControl1 As Global.System.Windows.Controls.TabControl
    Friend WithEvents NonSettled As Global.System.Windows.Controls.TabItem
    Friend WithEvents NonSettled2 As Global.System.Windows.Controls.DataGrid
    Friend WithEvents cl As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents c2 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents c3 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents c4 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents c5 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents c9 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents c10 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents TabItem8 As Global.System.Windows.Controls.TabItem
    Friend WithEvents NonSettledCount As Global.System.Windows.Controls.DataGrid
    Friend WithEvents TabItem2 As Global.System.Windows.Controls.TabItem
    Friend WithEvents SettledCTransaction As Global.System.Windows.Controls.DataGrid
    Friend WithEvents s1 As Global.System.Windows.Controls.DataGridTextColumn
    Friend WithEvents TabItem3 As Global.System.Windows.Controls.TabItem
    Friend WithEvents NewLimter As Global.System.Windows.Controls.DataGrid
    Friend WithEvents TabItem4 As Global.System.Windows.Controls.TabItem
    Friend WithEvents OrderLimit As Global.System.Windows.Controls.DataGrid
    Friend WithEvents TabItem5 As Global.System.Windows.Controls.TabItem
    Friend WithEvents CanelLimit As Global.System.Windows.Controls.DataGrid
    Friend WithEvents TabItem6 As Global.System.Windows.Controls.TabItem
    Friend WithEvents TodayOrder As Global.System.Windows.Controls.DataGrid
    Friend WithEvents TabItem7 As Global.System.Windows.Controls.TabItem
    Friend WithEvents UserAge As Global.System.Windows.Controls.DataGrid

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/PgClient.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.TabControl1 = CType(Me.FindName("TabControl1"), Global.System.Windows.Controls.TabControl)
        Me.NonSettled = CType(Me.FindName("NonSettled"), Global.System.Windows.Controls.TabItem)
        Me.NonSettled2 = CType(Me.FindName("NonSettled2"), Global.System.Windows.Controls.DataGrid)
        Me.cl = CType(Me.FindName("cl"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.c2 = CType(Me.FindName("c2"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.c3 = CType(Me.FindName("c3"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.c4 = CType(Me.FindName("c4"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.c5 = CType(Me.FindName("c5"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.c9 = CType(Me.FindName("c9"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.c10 = CType(Me.FindName("c10"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.TabItem8 = CType(Me.FindName("TabItem8"), Global.System.Windows.Controls.TabItem)
        Me.NonSettledCount = CType(Me.FindName("NonSettledCount"), Global.System.Windows.Controls.DataGrid)
        Me.TabItem2 = CType(Me.FindName("TabItem2"), Global.System.Windows.Controls.TabItem)
        Me.SettledCTransaction = CType(Me.FindName("SettledCTransaction"), Global.System.Windows.Controls.DataGrid)
        Me.s1 = CType(Me.FindName("s1"), Global.System.Windows.Controls.DataGridTextColumn)
        Me.TabItem3 = CType(Me.FindName("TabItem3"), Global.System.Windows.Controls.TabItem)
        Me.NewLimter = CType(Me.FindName("NewLimter"), Global.System.Windows.Controls.DataGrid)
        Me.TabItem4 = CType(Me.FindName("TabItem4"), Global.System.Windows.Controls.TabItem)
        Me.OrderLimit = CType(Me.FindName("OrderLimit"), Global.System.Windows.Controls.DataGrid)
        Me.TabItem5 = CType(Me.FindName("TabItem5"), Global.System.Windows.Controls.TabItem)
        Me.CanelLimit = CType(Me.FindName("CanelLimit"), Global.System.Windows.Controls.DataGrid)
        Me.TabItem6 = CType(Me.FindName("TabItem6"), Global.System.Windows.Controls.TabItem)
        Me.TodayOrder = CType(Me.FindName("TodayOrder"), Global.System.Windows.Controls.DataGrid)
        Me.TabItem7 = CType(Me.FindName("TabItem7"), Global.System.Windows.Controls.TabItem)
        Me.UserAge = CType(Me.FindName("UserAge"), Global.System.Windows.Controls.DataGrid)
    End Sub
End Class
