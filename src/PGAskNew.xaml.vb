' A dialog child window that defaults its date picker to the day before SC.CF.SystemDate, shows
' generated text for an allowed date, opens fixed web addresses in small popups, reveals a date
' panel, and closes with a True result.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Browser

Public Class PGAskNew
    Inherits ChildWindow

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub PGAskNew_Loaded() Handles MyBase.Loaded
        Title = "资讯"
        ' Yesterday matches the latest date BtnShow_Click accepts.
        DatePicker1.SelectedDate = SC.CF.SystemDate.AddDays(-1)
    End Sub

    Private Sub BtnShow_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnShow.Click
        ' An empty date, or one later than yesterday, leaves the panel hidden.
        If DatePicker1.SelectedDate Is Nothing Then
            Return
        ElseIf DatePicker1.SelectedDate > SC.CF.SystemDate.AddDays(-1) Then
            Return
        End If
        SVshow.Visibility = Windows.Visibility.Visible
        Dim intAryI() As Integer = New Integer() {1, 32, 3}
        ' This array has four slots, so after the copy it holds {1, 32, 3, 0}, and then slot 0
        ' becomes 12.
        Dim intAry() As Integer = New Integer(3) {}
        intAryI.CopyTo(intAry, 0)
        intAry(0) = 12
        ' Only three slots are read, so each click appends "12323" to the existing text.
        For i As Integer = 0 To intAryI.Length - 1
            TxtShow.Text &= intAry(i).ToString
        Next
    End Sub

    Private Sub ButQuteButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ButQute.Click
        ' Closes the window and reports True to the caller.
        Me.DialogResult = True
    End Sub

    Private Sub BtnNew_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnNew.Click
        ' Sets up a 300 by 400 popup at top 180, left 250, with the toolbar, status bar and menu
        ' bar hidden; BtnData_Click repeats these settings.
        Dim Hopwo As New HtmlPopupWindowOptions
        Hopwo.Width = 300
        Hopwo.Height = 400
        Hopwo.Toolbar = False
        Hopwo.Status = False
        Hopwo.Menubar = False
        Hopwo.Top = 180
        Hopwo.Left = 250
        HtmlPage.PopupWindow(New Uri("http://news.baidu.com/"), "_black", Hopwo)
    End Sub

    Private Sub BtnData_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnData.Click
        Dim Hopwo As New HtmlPopupWindowOptions
        Hopwo.Width = 300
        Hopwo.Height = 400
        Hopwo.Toolbar = False
        Hopwo.Status = False
        Hopwo.Menubar = False
        Hopwo.Top = 180
        Hopwo.Left = 250
        HtmlPage.PopupWindow(New Uri("http://zhidao.baidu.com/"), "_black", Hopwo)
    End Sub

    Private Sub BtnBSell_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnBSell.Click
        SPdate.Visibility = Windows.Visibility.Visible
    End Sub
End Class
