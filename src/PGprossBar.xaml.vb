' WPF user control whose code-behind only loads its XAML-defined layout.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation

Partial Public Class PGprossBar
    Inherits UserControl

    ''' <summary>
    ''' InitializeComponent builds the XAML content; named elements are unusable before it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
