' Empty child window that only loads its XAML layout.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Partial Public Class ReportVB
    Inherits ChildWindow

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
