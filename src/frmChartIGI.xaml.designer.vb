Partial Public Class frmChartIGI
    Inherits LoginEnter.frmChart
    
    Friend WithEvents foreColor2 As System.Windows.Setter
    
    Friend WithEvents foreColor As System.Windows.Setter
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    
    Friend WithEvents CbCurrency As System.Windows.Controls.ComboBox
    
    Friend WithEvents CbPeriod As System.Windows.Controls.ComboBox
    
    Friend WithEvents CbPriceStyle As System.Windows.Controls.ComboBox
    
    Friend WithEvents AddIndicatorSet As System.Windows.Controls.MenuItem
    
    Friend WithEvents AddLineStudySet As System.Windows.Controls.MenuItem
    
    Friend WithEvents [Function] As System.Windows.Controls.Button
    
    Friend WithEvents ImageFunction As System.Windows.Controls.Image
    
    Friend WithEvents ToolBar As System.Windows.Controls.WrapPanel
    
    Friend WithEvents NormalCursor As LoginEnter.ChartImageCL
    
    Friend WithEvents Cross As LoginEnter.ChartImageCL
    
    Friend WithEvents XGrid As LoginEnter.ChartImageCL
    
    Friend WithEvents YGrid As LoginEnter.ChartImageCL
    
    Friend WithEvents DarvasBox As LoginEnter.ChartImageCL
    
    Friend WithEvents ZoomIn As LoginEnter.ChartImageCL
    
    Friend WithEvents ZoomOut As LoginEnter.ChartImageCL
    
    Friend WithEvents Reset As LoginEnter.ChartImageCL
    
    Friend WithEvents Save As LoginEnter.ChartImageCL
    
    Friend WithEvents Delete As LoginEnter.ChartImageCL
    
    Friend WithEvents DeleteAll As LoginEnter.ChartImageCL
    
    Friend WithEvents UpperColor As LoginEnter.ChartImageCL
    
    Friend WithEvents DownColor As LoginEnter.ChartImageCL
    
    Friend WithEvents BackColor As LoginEnter.ChartImageCL
    
    Friend WithEvents ChartRemark As System.Windows.Controls.TextBlock
    
    Friend WithEvents PPDisplay As System.Windows.Controls.Primitives.Popup
    
    Friend WithEvents BtnOK As System.Windows.Controls.Button
    
    Friend WithEvents ChartBg As System.Windows.Controls.Border
    
    Friend WithEvents StockChartXIGI As ModulusFE.StockChartX
    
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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/char/frmChartIGI.xaml", System.UriKind.Relative))
        Me.foreColor2 = CType(Me.FindName("foreColor2"),System.Windows.Setter)
        Me.foreColor = CType(Me.FindName("foreColor"),System.Windows.Setter)
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
        Me.CbCurrency = CType(Me.FindName("CbCurrency"),System.Windows.Controls.ComboBox)
        Me.CbPeriod = CType(Me.FindName("CbPeriod"),System.Windows.Controls.ComboBox)
        Me.CbPriceStyle = CType(Me.FindName("CbPriceStyle"),System.Windows.Controls.ComboBox)
        Me.AddIndicatorSet = CType(Me.FindName("AddIndicatorSet"),System.Windows.Controls.MenuItem)
        Me.AddLineStudySet = CType(Me.FindName("AddLineStudySet"),System.Windows.Controls.MenuItem)
        Me.[Function] = CType(Me.FindName("Function"),System.Windows.Controls.Button)
        Me.ImageFunction = CType(Me.FindName("ImageFunction"),System.Windows.Controls.Image)
        Me.ToolBar = CType(Me.FindName("ToolBar"),System.Windows.Controls.WrapPanel)
        Me.NormalCursor = CType(Me.FindName("NormalCursor"),LoginEnter.ChartImageCL)
        Me.Cross = CType(Me.FindName("Cross"),LoginEnter.ChartImageCL)
        Me.XGrid = CType(Me.FindName("XGrid"),LoginEnter.ChartImageCL)
        Me.YGrid = CType(Me.FindName("YGrid"),LoginEnter.ChartImageCL)
        Me.DarvasBox = CType(Me.FindName("DarvasBox"),LoginEnter.ChartImageCL)
        Me.ZoomIn = CType(Me.FindName("ZoomIn"),LoginEnter.ChartImageCL)
        Me.ZoomOut = CType(Me.FindName("ZoomOut"),LoginEnter.ChartImageCL)
        Me.Reset = CType(Me.FindName("Reset"),LoginEnter.ChartImageCL)
        Me.Save = CType(Me.FindName("Save"),LoginEnter.ChartImageCL)
        Me.Delete = CType(Me.FindName("Delete"),LoginEnter.ChartImageCL)
        Me.DeleteAll = CType(Me.FindName("DeleteAll"),LoginEnter.ChartImageCL)
        Me.UpperColor = CType(Me.FindName("UpperColor"),LoginEnter.ChartImageCL)
        Me.DownColor = CType(Me.FindName("DownColor"),LoginEnter.ChartImageCL)
        Me.BackColor = CType(Me.FindName("BackColor"),LoginEnter.ChartImageCL)
        Me.ChartRemark = CType(Me.FindName("ChartRemark"),System.Windows.Controls.TextBlock)
        Me.PPDisplay = CType(Me.FindName("PPDisplay"),System.Windows.Controls.Primitives.Popup)
        Me.BtnOK = CType(Me.FindName("BtnOK"),System.Windows.Controls.Button)
        Me.ChartBg = CType(Me.FindName("ChartBg"),System.Windows.Controls.Border)
        Me.StockChartXIGI = CType(Me.FindName("StockChartXIGI"),ModulusFE.StockChartX)
    End Sub
End Class
