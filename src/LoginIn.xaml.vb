' Child window that passes its layout control's login request on to its own listeners.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Partial Public Class LoginIn
    Inherits ChildWindow

    Public Event pglogin(ByVal tx As TextBox, ByVal pass As PasswordBox)

    ''' <summary>
    ''' Forwards the two input controls themselves, not their text.
    ''' </summary>
    Public Sub pgloginEnvent(ByVal tx As TextBox, ByVal pass As PasswordBox) Handles layout.LoginEvent
        RaiseEvent pglogin(tx, pass)
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub

End Class
