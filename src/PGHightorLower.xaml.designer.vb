Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation

Partial Public Class PGHightorLower
    Inherits System.Windows.Controls.FloatableWindow
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    
    Friend WithEvents XHL As System.Windows.Controls.Grid
    
    Friend WithEvents TextBlock7 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock8 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock9 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock10 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock3 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock11 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock12 As System.Windows.Controls.TextBlock
    
    Friend WithEvents TextBlock13 As System.Windows.Controls.TextBlock
    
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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PGHightorLower.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.XHL = CType(Me.FindName("XHL"),System.Windows.Controls.Grid)
        Me.TextBlock7 = CType(Me.FindName("TextBlock7"),System.Windows.Controls.TextBlock)
        Me.TextBlock8 = CType(Me.FindName("TextBlock8"),System.Windows.Controls.TextBlock)
        Me.TextBlock9 = CType(Me.FindName("TextBlock9"),System.Windows.Controls.TextBlock)
        Me.TextBlock10 = CType(Me.FindName("TextBlock10"),System.Windows.Controls.TextBlock)
        Me.TextBlock3 = CType(Me.FindName("TextBlock3"),System.Windows.Controls.TextBlock)
        Me.TextBlock11 = CType(Me.FindName("TextBlock11"),System.Windows.Controls.TextBlock)
        Me.TextBlock12 = CType(Me.FindName("TextBlock12"),System.Windows.Controls.TextBlock)
        Me.TextBlock13 = CType(Me.FindName("TextBlock13"),System.Windows.Controls.TextBlock)
    End Sub
End Class
