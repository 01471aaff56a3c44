Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PGLimterForStop
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents CancelButton As System.Windows.Controls.Button
    Friend WithEvents OKButton As System.Windows.Controls.Button
    Friend WithEvents TxtNum As System.Windows.Controls.TextBlock
    Friend WithEvents TxtNum_ As System.Windows.Controls.TextBlock
    Friend WithEvents TxtProduct As System.Windows.Controls.TextBlock
    Friend WithEvents TxtLots As System.Windows.Controls.TextBlock
    Friend WithEvents TxtProduct_ As System.Windows.Controls.TextBlock
    Friend WithEvents TxtPrice As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock7 As System.Windows.Controls.TextBlock
    Friend WithEvents TxtPrice_ As System.Windows.Controls.TextBlock
    Friend WithEvents TextBox1 As System.Windows.Controls.TextBox
    Friend WithEvents TxtLots_ As System.Windows.Controls.TextBlock
    Friend WithEvents Button1 As System.Windows.Controls.Button
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PGLimterForStop.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.CancelButton = CType(Me.FindName("CancelButton"),System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"),System.Windows.Controls.Button)
        Me.TxtNum = CType(Me.FindName("TxtNum"),System.Windows.Controls.TextBlock)
        Me.TxtNum_ = CType(Me.FindName("TxtNum_"),System.Windows.Controls.TextBlock)
        Me.TxtProduct = CType(Me.FindName("TxtProduct"),System.Windows.Controls.TextBlock)
        Me.TxtLots = CType(Me.FindName("TxtLots"),System.Windows.Controls.TextBlock)
        Me.TxtProduct_ = CType(Me.FindName("TxtProduct_"),System.Windows.Controls.TextBlock)
        Me.TxtPrice = CType(Me.FindName("TxtPrice"),System.Windows.Controls.TextBlock)
        Me.TextBlock7 = CType(Me.FindName("TextBlock7"),System.Windows.Controls.TextBlock)
        Me.TxtPrice_ = CType(Me.FindName("TxtPrice_"),System.Windows.Controls.TextBlock)
        Me.TextBox1 = CType(Me.FindName("TextBox1"),System.Windows.Controls.TextBox)
        Me.TxtLots_ = CType(Me.FindName("TxtLots_"),System.Windows.Controls.TextBlock)
        Me.Button1 = CType(Me.FindName("Button1"),System.Windows.Controls.Button)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),System.Windows.Controls.TextBlock)
    End Sub
End Class
