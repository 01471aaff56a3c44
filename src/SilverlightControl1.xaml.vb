' Silverlight user control that only loads its XAML layout when constructed.
Imports System.Windows.Controls

Partial Public Class SilverlightControl1
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
