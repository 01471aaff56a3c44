Partial Class frmChart
    Inherits System.Windows.Controls.UserControl

    ' frmChart has no view of its own; a subclass such as frmChartIGI loads its XAML.
    Private Sub InitializeComponent()
    End Sub

End Class
