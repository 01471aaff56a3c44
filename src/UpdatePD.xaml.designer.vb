<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UpdatePD
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents CancelButton As System.Windows.Controls.Button
    Friend WithEvents OKButton As System.Windows.Controls.Button
    Friend WithEvents TBoldpd As System.Windows.Controls.TextBlock
    Friend WithEvents TBnewpd As System.Windows.Controls.TextBlock
    Friend WithEvents TBcomfir As System.Windows.Controls.TextBlock
    Friend WithEvents TxtOldPass As System.Windows.Controls.TextBox
    Friend WithEvents NewPassWord As System.Windows.Controls.PasswordBox
    Friend WithEvents ComfirPW As System.Windows.Controls.PasswordBox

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

        'Load the XAML resources for this component
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/UpdatePD.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.CancelButton = CType(Me.FindName("CancelButton"), System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"), System.Windows.Controls.Button)
        Me.TBoldpd = CType(Me.FindName("TBoldpd"), System.Windows.Controls.TextBlock)
        Me.TBnewpd = CType(Me.FindName("TBnewpd"), System.Windows.Controls.TextBlock)
        Me.TBcomfir = CType(Me.FindName("TBcomfir"), System.Windows.Controls.TextBlock)
        Me.TxtOldPass = CType(Me.FindName("TxtOldPass"), System.Windows.Controls.TextBox)
        Me.NewPassWord = CType(Me.FindName("NewPassWord"), System.Windows.Controls.PasswordBox)
        Me.ComfirPW = CType(Me.FindName("ComfirPW"), System.Windows.Controls.PasswordBox)
    End Sub
End Class
