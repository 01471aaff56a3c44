Partial Public Class PGDeal
    Inherits System.Windows.Controls.ChildWindow

    '''<summary>
    '''LayoutRoot 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    '''<summary>
    '''TextBlock1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock1 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TextBlock2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock2 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TextBlock3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock3 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TextBlock4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock4 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TextBlock5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock5 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TextBlock6 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock6 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TxtNumber 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TxtNumber As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''CUrreny 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents CUrreny As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TxtTime 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TxtTime As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''TxtPrice 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TxtPrice As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''Button1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents Button1 As Global.System.Windows.Controls.Button

    '''<summary>
    '''Button2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents Button2 As Global.System.Windows.Controls.Button

    '''<summary>
    '''TextBlock11 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents TextBlock11 As Global.System.Windows.Controls.TextBlock

    '''<summary>
    '''cbLots 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents cbLots As Global.wmtLibrarys.Controls.wmtLibComboBoxEditable

    '''<summary>
    '''RadioButton1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents RadioButton1 As Global.System.Windows.Controls.RadioButton

    '''<summary>
    '''RadioButton2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''修改它将需要重新生成项目。
    '''</remarks>
    Friend WithEvents RadioButton2 As Global.System.Windows.Controls.RadioButton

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
        Global.System.Windows.Application.LoadComponent(Me,New Global.System.Uri("/LoginEnter;component/PGDeal.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),Global.System.Windows.Controls.Grid)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),Global.System.Windows.Controls.TextBlock)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"),Global.System.Windows.Controls.TextBlock)
        Me.TextBlock3 = CType(Me.FindName("TextBlock3"),Global.System.Windows.Controls.TextBlock)
        Me.TextBlock4 = CType(Me.FindName("TextBlock4"),Global.System.Windows.Controls.TextBlock)
        Me.TextBlock5 = CType(Me.FindName("TextBlock5"),Global.System.Windows.Controls.TextBlock)
        Me.TextBlock6 = CType(Me.FindName("TextBlock6"),Global.System.Windows.Controls.TextBlock)
        Me.TxtNumber = CType(Me.FindName("TxtNumber"),Global.System.Windows.Controls.TextBlock)
        Me.CUrreny = CType(Me.FindName("CUrreny"),Global.System.Windows.Controls.TextBlock)
        Me.TxtTime = CType(Me.FindName("TxtTime"),Global.System.Windows.Controls.TextBlock)
        Me.TxtPrice = CType(Me.FindName("TxtPrice"),Global.System.Windows.Controls.TextBlock)
        Me.Button1 = CType(Me.FindName("Button1"),Global.System.Windows.Controls.Button)
        Me.Button2 = CType(Me.FindName("Button2"),Global.System.Windows.Controls.Button)
        Me.TextBlock11 = CType(Me.FindName("TextBlock11"),Global.System.Windows.Controls.TextBlock)
        Me.cbLots = CType(Me.FindName("cbLots"),Global.wmtLibrarys.Controls.wmtLibComboBoxEditable)
        Me.RadioButton1 = CType(Me.FindName("RadioButton1"),Global.System.Windows.Controls.RadioButton)
        Me.RadioButton2 = CType(Me.FindName("RadioButton2"),Global.System.Windows.Controls.RadioButton)
    End Sub
End Class
