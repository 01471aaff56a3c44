Imports System
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class PGsetting

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid

    Friend WithEvents TxtDealLots As System.Windows.Controls.TextBox

    Friend WithEvents CbDealType As System.Windows.Controls.ComboBox

    Friend WithEvents TxtLimitLots As System.Windows.Controls.TextBox

    Friend WithEvents RbLimitBuy As System.Windows.Controls.RadioButton

    Friend WithEvents RbLimitSell As System.Windows.Controls.RadioButton

    Friend WithEvents CbLimitType As System.Windows.Controls.ComboBox

    Friend WithEvents OKButton As System.Windows.Controls.Button

    Friend WithEvents CancelButton As System.Windows.Controls.Button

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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PGsetting.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.TxtDealLots = CType(Me.FindName("TxtDealLots"), System.Windows.Controls.TextBox)
        Me.CbDealType = CType(Me.FindName("CbDealType"), System.Windows.Controls.ComboBox)
        Me.TxtLimitLots = CType(Me.FindName("TxtLimitLots"), System.Windows.Controls.TextBox)
        Me.RbLimitBuy = CType(Me.FindName("RbLimitBuy"), System.Windows.Controls.RadioButton)
        Me.RbLimitSell = CType(Me.FindName("RbLimitSell"), System.Windows.Controls.RadioButton)
        Me.CbLimitType = CType(Me.FindName("CbLimitType"), System.Windows.Controls.ComboBox)
        Me.OKButton = CType(Me.FindName("OKButton"), System.Windows.Controls.Button)
        Me.CancelButton = CType(Me.FindName("CancelButton"), System.Windows.Controls.Button)
    End Sub
End Class
