' User control that only loads its XAML layout, with no extra logic.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class PGArrchary
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
