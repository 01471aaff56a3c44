Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation

Partial Public Class PGDeleteLimte
    Inherits System.Windows.Controls.ChildWindow
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    
    Friend WithEvents CancelButton As System.Windows.Controls.Button
    
    Friend WithEvents OKButton As System.Windows.Controls.Button
    
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    
    Friend WithEvents Button1 As System.Windows.Controls.Button
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PGDeleteLimte.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.CancelButton = CType(Me.FindName("CancelButton"),System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"),System.Windows.Controls.Button)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),System.Windows.Controls.TextBlock)
        Me.Button1 = CType(Me.FindName("Button1"),System.Windows.Controls.Button)
    End Sub
End Class
