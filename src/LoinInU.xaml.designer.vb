Partial Public Class LoinInU
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents Grid1 As System.Windows.Controls.Grid
    Friend WithEvents Grid2 As System.Windows.Controls.Grid
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBox1 As System.Windows.Controls.TextBox
    Friend WithEvents TextBlock2 As System.Windows.Controls.TextBlock
    Friend WithEvents Button1 As System.Windows.Controls.Button
    Friend WithEvents Button2 As System.Windows.Controls.Button
    Friend WithEvents RadioButton1 As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Controls.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Controls.RadioButton
    Friend WithEvents PasswordBox1 As System.Windows.Controls.PasswordBox
    Friend WithEvents Button3 As System.Windows.Controls.Button
    Friend WithEvents ProssBar As PGprossBar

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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/LoinInU.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.Grid1 = CType(Me.FindName("Grid1"),System.Windows.Controls.Grid)
        Me.Grid2 = CType(Me.FindName("Grid2"),System.Windows.Controls.Grid)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),System.Windows.Controls.TextBlock)
        Me.TextBox1 = CType(Me.FindName("TextBox1"),System.Windows.Controls.TextBox)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"),System.Windows.Controls.TextBlock)
        Me.Button1 = CType(Me.FindName("Button1"),System.Windows.Controls.Button)
        Me.Button2 = CType(Me.FindName("Button2"),System.Windows.Controls.Button)
        Me.RadioButton1 = CType(Me.FindName("RadioButton1"),System.Windows.Controls.RadioButton)
        Me.RadioButton2 = CType(Me.FindName("RadioButton2"),System.Windows.Controls.RadioButton)
        Me.RadioButton3 = CType(Me.FindName("RadioButton3"),System.Windows.Controls.RadioButton)
        Me.PasswordBox1 = CType(Me.FindName("PasswordBox1"),System.Windows.Controls.PasswordBox)
        Me.Button3 = CType(Me.FindName("Button3"),System.Windows.Controls.Button)
        Me.ProssBar = CType(Me.FindName("ProssBar"),LoginEnter.PGprossBar)
    End Sub
End Class
