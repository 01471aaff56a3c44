' Shows an account-balance summary in the UserAge grid and turns clicks on its buttons into events
' that carry each button's Tag as a string. BindingBala rebuilds the summary on every call, so
' callers pass fresh figures each time they refresh. The click handlers only raise events; whoever
' subscribes to BtnNosett, BtnDelete and StopLossAndProfit does the actual work.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Media.Animation
Imports FXClientUDLL

Public Class PgClient
    Inherits UserControl


    ' 定义事件处理程序
    Public Delegate Sub BtnNosettEventHandler(ByVal Number As String)

    ''定义事件
    Public Event BtnNosett As BtnNosettEventHandler

    ''定义删除事件处理程序
    Public Delegate Sub BtnDeleteEventHandler(ByVal Number As String)

    ''定义删除事件
    Public Event BtnDelete As BtnDeleteEventHandler


    ' 定义止盈止损事件处理程序
    Public Delegate Sub StopLossAndProfitEventHandler(ByVal Number As String, ByVal bool As Boolean, ByVal btn As Button)

    ''定义止盈止损事件
    Public Event StopLossAndProfit As StopLossAndProfitEventHandler

    ''' <summary>
    ''' Builds a one-row table from the passed figures plus the summed profit and loss of the
    ''' settled rows, then binds it to the grid, replacing any earlier binding.
    ''' </summary>
    Public Sub BindingBala(ByVal prebalance As Decimal, ByVal deposit As Decimal, ByVal ajust As Decimal, ByVal MarginRequired As Decimal, ByVal floating As Decimal, ByVal interest As Decimal, ByVal comm As Decimal, ByVal Settled As Silverlight.DataTable)

        Dim temp As Decimal = 0

        ' An empty Settled table leaves the total at 0. For example, rows holding 10.5 and -3 give
        ' 7.5.
        For i As Integer = 0 To Settled.Rows.Count - 1
            temp += Settled.Rows(i)(SC.FXSO.SettledPosition.PandL.Alias)
        Next

        Dim noSettled As New Silverlight.DataTable

        noSettled.Columns.Add(New Silverlight.DataColumn("PreBalance", GetType(Decimal)))
        noSettled.Columns.Add(New Silverlight.DataColumn("Deposit", GetType(Decimal)))
        noSettled.Columns.Add(New Silverlight.DataColumn("Ajust", GetType(Decimal)))
        noSettled.Columns.Add(New Silverlight.DataColumn("MarginRequired", GetType(Decimal)))
        noSettled.Columns.Add(New Silverlight.DataColumn("Interest", GetType(Decimal)))
        noSettled.Columns.Add(New Silverlight.DataColumn("PandL", GetType(Decimal)))

        Dim temppnsetDRow As Silverlight.DataRow = noSettled.NewRow
        ' Each value goes in as a two-decimal string, so 1234.5 is stored as "1234.50".
        temppnsetDRow.Item(0) = prebalance.ToString("0.00") 'balanc
        temppnsetDRow.Item(1) = deposit.ToString("0.00")
        temppnsetDRow.Item(2) = ajust.ToString("0.00")
        temppnsetDRow.Item(3) = MarginRequired.ToString("0.00")
        temppnsetDRow.Item(4) = interest.ToString("0.00")
        temppnsetDRow.Item(5) = temp.ToString("0.00") ' settlr

        noSettled.Rows.Add(temppnsetDRow)

        UserAge.ItemsSource = noSettled.GetBindableData(New Silverlight.Connector)

    End Sub

    Public Sub ButNoSett_Click(ByVal sender As Object, ByVal t As RoutedEventArgs)
        ' The sender must be a Button whose Tag is set, or the cast or the ToString call throws
        ' before the event is raised.
        RaiseEvent BtnNosett(DirectCast(sender, Button).Tag.ToString())
    End Sub

    ''　止盈
    Public Sub StopProfit_Click(ByVal sender As Object, ByVal t As RoutedEventArgs)
        ' True marks take-profit, and the button is passed along so handlers can act on it.
        RaiseEvent StopLossAndProfit(DirectCast(sender, Button).Tag.ToString(), True, DirectCast(sender, Button))
    End Sub

    ''　止损
    Public Sub StopLoss_Click(ByVal sender As Object, ByVal t As RoutedEventArgs)
        ' False marks stop-loss on the same event.
        RaiseEvent StopLossAndProfit(DirectCast(sender, Button).Tag.ToString(), False, DirectCast(sender, Button))
    End Sub

    Public Sub LimteDelete_click(ByVal sender As Object, ByVal t As RoutedEventArgs)

        RaiseEvent BtnDelete(DirectCast(sender, Button).Tag.ToString())
    End Sub

    Public Sub New()

        InitializeComponent()

    End Sub
End Class
