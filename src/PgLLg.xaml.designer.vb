Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PgLLg
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents Rectangle1 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle2 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle3 As System.Windows.Shapes.Rectangle
    Friend WithEvents Rectangle4 As System.Windows.Shapes.Rectangle
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock2 As System.Windows.Controls.TextBlock
    Friend WithEvents ProductSell As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock4 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock5 As System.Windows.Controls.TextBlock
    Friend WithEvents ProductBuy As System.Windows.Controls.TextBlock
    Friend WithEvents ProductName As System.Windows.Controls.TextBlock
    Friend WithEvents TxtImg As System.Windows.Controls.TextBlock

    Private _contentLoaded As Boolean

    ''' <summary>
    ''' InitializeComponent
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PgLLg.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.Rectangle1 = CType(Me.FindName("Rectangle1"),System.Windows.Shapes.Rectangle)
        Me.Rectangle2 = CType(Me.FindName("Rectangle2"),System.Windows.Shapes.Rectangle)
        Me.Rectangle3 = CType(Me.FindName("Rectangle3"),System.Windows.Shapes.Rectangle)
        Me.Rectangle4 = CType(Me.FindName("Rectangle4"),System.Windows.Shapes.Rectangle)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"),System.Windows.Controls.TextBlock)
        Me.TextBlock2 = CType(Me.FindName("TextBlock2"),System.Windows.Controls.TextBlock)
        Me.ProductSell = CType(Me.FindName("ProductSell"),System.Windows.Controls.TextBlock)
        Me.TextBlock4 = CType(Me.FindName("TextBlock4"),System.Windows.Controls.TextBlock)
        Me.TextBlock5 = CType(Me.FindName("TextBlock5"),System.Windows.Controls.TextBlock)
        Me.ProductBuy = CType(Me.FindName("ProductBuy"),System.Windows.Controls.TextBlock)
        Me.ProductName = CType(Me.FindName("ProductName"),System.Windows.Controls.TextBlock)
        Me.TxtImg = CType(Me.FindName("TxtImg"),System.Windows.Controls.TextBlock)
    End Sub
End Class
