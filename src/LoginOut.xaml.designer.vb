Partial Public Class LoginOut
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents CancelButton As System.Windows.Controls.Button
    Friend WithEvents OKButton As System.Windows.Controls.Button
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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/LoginOut.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.CancelButton = CType(Me.FindName("CancelButton"),System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"),System.Windows.Controls.Button)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),System.Windows.Controls.TextBlock)
    End Sub
End Class
