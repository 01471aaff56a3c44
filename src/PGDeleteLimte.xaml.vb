' Shows a confirmation dialog that sends a cancel request for one limit order and, once the send
' succeeds, swaps the OK and Cancel buttons for a single closing button. The caller fills number
' and Limitenumber before OK is pressed. Loading the window sets the shared SC.IsLimitEvent to the
' delete case.
Imports System.Windows
Imports System.Windows.Controls
Imports FXClientUDLL
Imports FXClientUDLL.FXMessageG
Public Class PGDeleteLimte
    Inherits ChildWindow
    Public number As String = ""
    Public Limitenumber As Long
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles OKButton.Click
        Dim CancelLimit As New CancelLimitR
        ' number must already hold a numeric string, because CLng converts it here.
        CancelLimit.TransactionNumber = CLng(Me.number)
        CancelLimit.LimitOrder = Me.Limitenumber
        CancelLimit.Response = True
        Dim y As Boolean = SC.myc.Send(CancelLimit)
        ' The buttons are swapped only on a True result; otherwise OK and Cancel stay visible so
        ' the user can retry or back out.
        If y = True Then
            Button1.Visibility = Visibility.Visible
            OKButton.Visibility = Visibility.Collapsed
            CancelButton.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CancelButton.Click
        Me.DialogResult = False
    End Sub


    Public Sub PGDelete_Load() Handles Me.Loaded
        SC.IsLimitEvent = SC.IsLimiOrderNewOrCanel.DeleteLimit
        Button1.Visibility = Visibility.Collapsed
    End Sub

    Public Sub Button1_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Button1.Click
        ' A True result tells the caller the cancel request was sent.
        Me.DialogResult = True
    End Sub

End Class
