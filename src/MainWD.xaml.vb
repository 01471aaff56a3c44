' User control that only loads its XAML layout, adding no logic.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class MainWD
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
