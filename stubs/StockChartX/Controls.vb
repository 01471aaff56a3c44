' Stand-in for the ModulusFE StockChartX dialogs (ModulusFE.Controls): a dialog is a window like the
' others ([window] when shown); the colour dialog shows its colour as text (#AARRGGBB) that a user may
' type over (#AARRGGBB or #RRGGBB), and its OK button takes that colour and raises OnOK.
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media

Namespace ModulusFE.Controls

    Public Class Dialog
        Inherits ChildWindow

        Public Enum DialogStyle
            ModalDialog = 0
            ModelessDialog = 1
        End Enum

        Public Property AppRoot As Panel
        Private _style As DialogStyle

        Public Overloads Sub Show(ByVal style As DialogStyle)
            _style = style
            Show()
        End Sub
    End Class

    Public Class ColorDialog
        Inherits Dialog

        Public Event OnOK As EventHandler
        Public Property CurrentColor As Color

        Public Sub New()
            XamlLoader.Load(Me, "<controls:ChildWindow xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation"" xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"" " &
                "xmlns:controls=""clr-namespace:System.Windows.Controls;assembly=System.Windows.Controls"" Title=""Color"" Loaded=""ShowColor""><StackPanel>" &
                "<TextBox x:Name=""ColorValue""/><Button x:Name=""OKButton"" Content=""OK"" Click=""OKButton_Click""/>" &
                "<Button x:Name=""CancelButton"" Content=""Cancel"" Click=""CancelButton_Click""/></StackPanel></controls:ChildWindow>", "ColorDialog")
        End Sub

        Private Sub ShowColor(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            CType(FindName("ColorValue"), TextBox).Text = CurrentColor.ToString()
        End Sub

        ''' <summary>The user's OK press: takes the typed colour, closes the dialog and raises OnOK.</summary>
        Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            Dim s As String = CType(FindName("ColorValue"), TextBox).Text.Trim().TrimStart("#"c)
            Dim v As UInteger = UInteger.Parse(If(s.Length = 6, "FF", "") & s, Globalization.NumberStyles.HexNumber)
            CurrentColor = Color.FromArgb(CByte(v >> 24), CByte((v >> 16) And 255), CByte((v >> 8) And 255), CByte(v And 255))
            Close()
            ' a routed event, as from the dialog's OK button (the older page handles it as one)
            RaiseEvent OnOK(Me, e)
        End Sub

        Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            Close()
        End Sub
    End Class

    Public Class ColorPicker
        Inherits Control
        Public Property SelectedColor As Color
    End Class

End Namespace
