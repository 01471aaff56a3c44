Partial Public Class PgLimter

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    Friend WithEvents Rectangle1 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents OrderLimit As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock2 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents CbProduct As Global.System.Windows.Controls.ComboBox
    Friend WithEvents TextBlock3 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents CbLots As Global.wmtLibrarys.Controls.wmtLibComboBoxEditable
    Friend WithEvents TextBlock5 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents RadioButton4 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton5 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton1 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton2 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton3 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents TextBlock6 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBox1 As Global.System.Windows.Controls.TextBox
    Friend WithEvents TxtUpperLimit As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock7 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBox2 As Global.System.Windows.Controls.TextBox
    Friend WithEvents TxtLowerLimit As Global.System.Windows.Controls.TextBlock
    Friend WithEvents CheckLoss As Global.System.Windows.Controls.CheckBox
    Friend WithEvents TextBox3 As Global.System.Windows.Controls.TextBox
    Friend WithEvents TextBlock9 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TBStopLoss As Global.System.Windows.Controls.TextBlock
    Friend WithEvents RgStopLoss As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents CheckProfit As Global.System.Windows.Controls.CheckBox
    Friend WithEvents TextBox4 As Global.System.Windows.Controls.TextBox
    Friend WithEvents TextBlock13 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TBStopProfit As Global.System.Windows.Controls.TextBlock
    Friend WithEvents RgStopProfit As Global.System.Windows.Shapes.Rectangle
    Friend WithEvents TextBlock8 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents RadioButton6 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton7 As Global.System.Windows.Controls.RadioButton
    Friend WithEvents TextBlock10 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock11 As Global.System.Windows.Controls.TextBlock
    Friend WithEvents Button1 As Global.System.Windows.Controls.Button
    Friend WithEvents CancelButton As Global.System.Windows.Controls.Button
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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/PgLimter.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Rectangle1 = CType(Me.FindName("Rectangle1"), Global.System.Windows.Shapes.Rectangle)
        Me.Rectangle2 = CType(Me.FindName("Rectangle2"), Global.System.Windows.Shapes.Rectangle)
        Me.OrderLimit = CType(Me.FindName("OrderLimit"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"), Global.System.Windows.Controls.TextBlock)
        Me.CbProduct = CType(Me.FindName("CbProduct"), Global.System.Windows.Controls.ComboBox)
        Me.TextBlock3 = CType(Me.FindName("TextBlock3"), Global.System.Windows.Controls.TextBlock)
        Me.CbLots = CType(Me.FindName("CbLots"), Global.wmtLibrarys.Controls.wmtLibComboBoxEditable)
        Me.TextBlock5 = CType(Me.FindName("TextBlock5"), Global.System.Windows.Controls.TextBlock)
        Me.RadioButton4 = CType(Me.FindName("RadioButton4"), Global.System.Windows.Controls.RadioButton)
        Me.RadioButton5 = CType(Me.FindName("RadioButton5"), Global.System.Windows.Controls.RadioButton)
        Me.RadioButton1 = CType(Me.FindName("RadioButton1"), Global.System.Windows.Controls.RadioButton)
        Me.RadioButton2 = CType(Me.FindName("RadioButton2"), Global.System.Windows.Controls.RadioButton)
        Me.RadioButton3 = CType(Me.FindName("RadioButton3"), Global.System.Windows.Controls.RadioButton)
        Me.TextBlock6 = CType(Me.FindName("TextBlock6"), Global.System.Windows.Controls.TextBlock)
        Me.TextBox1 = CType(Me.FindName("TextBox1"), Global.System.Windows.Controls.TextBox)
        Me.TxtUpperLimit = CType(Me.FindName("TxtUpperLimit"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock7 = CType(Me.FindName("TextBlock7"), Global.System.Windows.Controls.TextBlock)
        Me.TextBox2 = CType(Me.FindName("TextBox2"), Global.System.Windows.Controls.TextBox)
        Me.TxtLowerLimit = CType(Me.FindName("TxtLowerLimit"), Global.System.Windows.Controls.TextBlock)
        Me.CheckLoss = CType(Me.FindName("CheckLoss"), Global.System.Windows.Controls.CheckBox)
        Me.TextBox3 = CType(Me.FindName("TextBox3"), Global.System.Windows.Controls.TextBox)
        Me.TextBlock9 = CType(Me.FindName("TextBlock9"), Global.System.Windows.Controls.TextBlock)
        Me.TBStopLoss = CType(Me.FindName("TBStopLoss"), Global.System.Windows.Controls.TextBlock)
        Me.RgStopLoss = CType(Me.FindName("RgStopLoss"), Global.System.Windows.Shapes.Rectangle)
        Me.CheckProfit = CType(Me.FindName("CheckProfit"), Global.System.Windows.Controls.CheckBox)
        Me.TextBox4 = CType(Me.FindName("TextBox4"), Global.System.Windows.Controls.TextBox)
        Me.TextBlock13 = CType(Me.FindName("TextBlock13"), Global.System.Windows.Controls.TextBlock)
        Me.TBStopProfit = CType(Me.FindName("TBStopProfit"), Global.System.Windows.Controls.TextBlock)
        Me.RgStopProfit = CType(Me.FindName("RgStopProfit"), Global.System.Windows.Shapes.Rectangle)
        Me.TextBlock8 = CType(Me.FindName("TextBlock8"), Global.System.Windows.Controls.TextBlock)
        Me.RadioButton6 = CType(Me.FindName("RadioButton6"), Global.System.Windows.Controls.RadioButton)
        Me.RadioButton7 = CType(Me.FindName("RadioButton7"), Global.System.Windows.Controls.RadioButton)
        Me.TextBlock10 = CType(Me.FindName("TextBlock10"), Global.System.Windows.Controls.TextBlock)
        Me.TextBlock11 = CType(Me.FindName("TextBlock11"), Global.System.Windows.Controls.TextBlock)
        Me.Button1 = CType(Me.FindName("Button1"), Global.System.Windows.Controls.Button)
        Me.CancelButton = CType(Me.FindName("CancelButton"), Global.System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"), Global.System.Windows.Controls.Button)
    End Sub
End Class
