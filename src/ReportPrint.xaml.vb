' Collects a report date range in a child window and, when the range is valid, stores it in SC's
' shared report dates and raises Print so a listener can build the report. Both pickers start at
' the day before SC.ServerTime. Button1 only closes the window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Partial Public Class ReportPrint
    Inherits ChildWindow
    Public Delegate Sub PrintEventHandler()
    Public Event Print As PrintEventHandler


    Public Sub ReportPrint_Load() Handles Me.Loaded
        DatePicker1.SelectedDate = SC.ServerTime.AddDays(-1)
        DatePicker2.SelectedDate = SC.ServerTime.AddDays(-1)
        Me.Title = "结算单"
    End Sub

    Private Sub PrintOut_Click(ByVal sender As System.Object, ByVal E As System.Windows.RoutedEventArgs) Handles PrintOut.Click
        If DatePicker1.SelectedDate Is Nothing And DatePicker2.SelectedDate Is Nothing Then
        Else

            If DatePicker1.SelectedDate IsNot Nothing Then

                ' A missing end date defaults to the day before server time; a missing start date
                ' blocks printing without a message.
                If DatePicker2.SelectedDate Is Nothing Then

                    DatePicker2.SelectedDate = SC.ServerTime.AddDays(-1)
                End If

                ' The start must be strictly earlier than the end; an equal or reversed range is
                ' ignored silently.
                If DatePicker1.SelectedDate >= DatePicker2.SelectedDate Then
                Else

                    ' End dates later than SC.ServerTime minus one day are refused without a
                    ' message.
                    If DatePicker2.SelectedDate > SC.ServerTime.AddDays(-1) Then
                    Else

                        SC.userstatrdate = DatePicker1.SelectedDate
                        SC.userenddate = DatePicker2.SelectedDate
                        RaiseEvent Print()
                    End If

                End If

            End If

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click
        Me.DialogResult = True
    End Sub
End Class
