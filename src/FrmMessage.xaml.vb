' Message dialog whose text is read and written through MessageConct. OKButton_Click sets
' DialogResult True and CancelButton_Click sets it False.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class FrmMessage
    Inherits ChildWindow

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click
        ' Setting DialogResult closes the ChildWindow and reports the result to whoever opened it.
        Me.DialogResult = True
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
    End Sub
    Public Property MessageConct() As Object
        Get
            Return TextBlock1.Text
        End Get
        Set(ByVal value As Object)
            TextBlock1.Text = value
        End Set
    End Property
End Class
