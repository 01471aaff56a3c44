Partial Class frmChart
    Inherits System.Windows.Controls.UserControl

End Class
