' Stand-in for the ModulusFE StockChartX dialogs (ModulusFE.Controls): nothing is shown; the dialog
' keeps its colour and style, and OK() stands for the user's OK press.
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace ModulusFE.Controls

    Public Class Dialog
        Inherits Control

        Public Enum DialogStyle
            ModalDialog = 0
            ModelessDialog = 1
        End Enum

        Public Property AppRoot As Panel
        Public Property IsOpen As Boolean
        Private _style As DialogStyle

        ''' <summary>The dialog shown last and still open (how a test reaches a dialog the code keeps no reference to).</summary>
        Public Shared Property Current As Dialog

        Public Overloads Sub Show()
            Show(DialogStyle.ModalDialog)
        End Sub

        Public Overloads Sub Show(ByVal style As DialogStyle)
            _style = style
            IsOpen = True
            Current = Me
        End Sub

        Public Sub Close()
            IsOpen = False
            If Current Is Me Then Current = Nothing
        End Sub
    End Class

    Public Class ColorDialog
        Inherits Dialog

        Public Event OnOK As EventHandler
        Public Property CurrentColor As Color

        ''' <summary>The user's OK press: closes the dialog and raises OnOK (a test or host calls it).</summary>
        Public Sub OK()
            Close()
            ' a routed event, as from the dialog's OK button (the older page handles it as one)
            RaiseEvent OnOK(Me, New System.Windows.RoutedEventArgs())
        End Sub
    End Class

    Public Class ColorPicker
        Inherits Control
        Public Property SelectedColor As Color
    End Class

End Namespace
