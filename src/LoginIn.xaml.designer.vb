Partial Public Class LoginIn
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents layout As LoinInU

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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/LoginIn.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.layout = CType(Me.FindName("layout"),LoginEnter.LoinInU)
    End Sub
End Class
