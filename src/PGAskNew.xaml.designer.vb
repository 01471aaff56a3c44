
Partial Public Class PGAskNew
    Inherits System.Windows.Controls.ChildWindow
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    
    Friend WithEvents BtnNew As System.Windows.Controls.Button
    
    Friend WithEvents BtnData As System.Windows.Controls.Button
    
    Friend WithEvents BtnBSell As System.Windows.Controls.Button
    
    Friend WithEvents ButQute As System.Windows.Controls.Button
    
    Friend WithEvents SPdate As System.Windows.Controls.StackPanel
    
    Friend WithEvents BtnShow As System.Windows.Controls.Button
    
    Friend WithEvents DatePicker1 As System.Windows.Controls.DatePicker
    
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    
    Friend WithEvents SVshow As System.Windows.Controls.ScrollViewer
    
    Friend WithEvents TxtShow As System.Windows.Controls.TextBox
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PGAskNew.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.BtnNew = CType(Me.FindName("BtnNew"),System.Windows.Controls.Button)
        Me.BtnData = CType(Me.FindName("BtnData"),System.Windows.Controls.Button)
        Me.BtnBSell = CType(Me.FindName("BtnBSell"),System.Windows.Controls.Button)
        Me.ButQute = CType(Me.FindName("ButQute"),System.Windows.Controls.Button)
        Me.SPdate = CType(Me.FindName("SPdate"),System.Windows.Controls.StackPanel)
        Me.BtnShow = CType(Me.FindName("BtnShow"),System.Windows.Controls.Button)
        Me.DatePicker1 = CType(Me.FindName("DatePicker1"),System.Windows.Controls.DatePicker)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),System.Windows.Controls.TextBlock)
        Me.SVshow = CType(Me.FindName("SVshow"),System.Windows.Controls.ScrollViewer)
        Me.TxtShow = CType(Me.FindName("TxtShow"),System.Windows.Controls.TextBox)
    End Sub
End Class
