Partial Public Class PGchar

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Ccurry As Global.System.Windows.Controls.ComboBox

    Friend WithEvents Cperiod As Global.System.Windows.Controls.ComboBox

    Friend WithEvents Cprice As Global.System.Windows.Controls.ComboBox

    Friend WithEvents AddIndicatorSet As Global.System.Windows.Controls.MenuItem

    Friend WithEvents AddLineStudySet As Global.System.Windows.Controls.MenuItem

    Friend WithEvents ToolBar As Global.System.Windows.Controls.WrapPanel

    Friend WithEvents BtnUp As Global.System.Windows.Controls.Button

    Friend WithEvents BtnDown As Global.System.Windows.Controls.Button

    Friend WithEvents BtnTo As Global.System.Windows.Controls.Button

    Friend WithEvents StockCharTX As Global.ModulusFE.StockChartX

    Private _contentLoaded As Boolean

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/char/PGchar.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Ccurry = CType(Me.FindName("Ccurry"), Global.System.Windows.Controls.ComboBox)
        Me.Cperiod = CType(Me.FindName("Cperiod"), Global.System.Windows.Controls.ComboBox)
        Me.Cprice = CType(Me.FindName("Cprice"), Global.System.Windows.Controls.ComboBox)
        Me.AddIndicatorSet = CType(Me.FindName("AddIndicatorSet"), Global.System.Windows.Controls.MenuItem)
        Me.AddLineStudySet = CType(Me.FindName("AddLineStudySet"), Global.System.Windows.Controls.MenuItem)
        Me.ToolBar = CType(Me.FindName("ToolBar"), Global.System.Windows.Controls.WrapPanel)
        Me.BtnUp = CType(Me.FindName("BtnUp"), Global.System.Windows.Controls.Button)
        Me.BtnDown = CType(Me.FindName("BtnDown"), Global.System.Windows.Controls.Button)
        Me.BtnTo = CType(Me.FindName("BtnTo"), Global.System.Windows.Controls.Button)
        Me.StockCharTX = CType(Me.FindName("StockCharTX"), Global.ModulusFE.StockChartX)
    End Sub
End Class
