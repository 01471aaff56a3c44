' Stand-in for the dealing server and the chart price server: the SQLite database (built from FXServer.sql on
' first start) and the tables the server sends, with the column names and types of the client library's schema.
Imports System.Globalization
Imports Microsoft.Data.Sqlite
Imports Silverlight
Imports SocketManagedU
Imports FXClientUDLL
Imports FXClientUDLL.InfoSys

Public Module Db
    ''' <summary>Read-write connection; every use of it (and of the sessions' read-only ones) holds Gate.</summary>
    Public Cn As SqliteConnection
    Public DbFile As String
    Public ReadOnly Gate As New Object
    Public ReadOnly S As New FXS()
    Public ReadOnly PS As New PriceS()
    Private Tx As SqliteTransaction
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>Pending limit-order states (enum member names stored in LimitOrder.ReachStatus).</summary>
    Public Const Pending As String = "('T_WaitingToBeReached', 'Price1ReachedandPrice1NotReached')"

    Public Class Col
        Public Expr As String
        Public Name As String
        Public Type As Type
    End Class

    ''' <summary>Select list and FROM clause of a table the server sends.</summary>
    Public Class Spec
        Public From As String
        Public Cols As New List(Of Col)
    End Class

    Public ReadOnly Specs As New Dictionary(Of String, Spec)

    Public Sub Open(ByVal file As String, ByVal script As String)
        DbFile = file
        Dim isNew = Not IO.File.Exists(file)
        Cn = New SqliteConnection("Data Source=" & file & ";Pooling=False")
        Cn.Open()
        If isNew Then
            Try
                InTx(Sub() Exec(IO.File.ReadAllText(script)))
            Catch
                Cn.Close()
                IO.File.Delete(file)
                Throw
            End Try
        End If
        DefineSpecs()
    End Sub

    Private Sub DefineSpecs()
        Dim T = S.Transaction, L = S.LimitOrder, SP = S.SettledPosition, R = PS.PriceRecord
        Def("SystemSettingDT", "SystemSetting s", AllOf("s", S.SystemSetting))
        Def("Group", "GroupSetting g JOIN Product p ON p.ProductName = g.ProductName", AllOf("g", S.GroupSetting))
        Def("InterestGroup", "InterestGroupSetting g JOIN Product p ON p.ProductName = g.ProductName", AllOf("g", S.InterestGroupSetting))
        Def("ProductAvaliableGroup", "ProductAvaliableGroupSetting g JOIN Product p ON p.ProductName = g.ProductName", AllOf("g", S.ProductAvaliableGroupSetting))
        Def("SourcePriceDT", "Product p", AllOf("p", S.Product))
        Def("ClientDT", "ClientUser c", AllOf("c", S.clientUser))
        Def("NonSettledTransactionDT", """Transaction"" t", Fs("t", T.SystemDate, T.Product, T.Price, T.NonSettledLots, T.TransactionNumber, T.BuyorSell,
            T.StopLoss, T.StopProfit, T.User_id, T.Lots, T.LotsPrice, T.StopLossLimitNumber, T.StopProfitLimitNumber, T.TransactionDate, T.TransactionType))
        Def("SettledTransactionDT", "SettledPosition sp JOIN ""Transaction"" b ON b.TransactionNumber = sp.BuyTransactionNumber " &
            "JOIN ""Transaction"" s ON s.TransactionNumber = sp.SellTransactionNumber",
            {C("b.Product", SP.ForeignBuyTransaction.Product), C("sp.Lots", SP.Lots), C("sp.BuyTransactionNumber", SP.BuyTransactionNumber),
             C("b.Price", SP.ForeignBuyTransaction.Price), C("sp.SellTransactionNumber", SP.SellTransactionNumber),
             C("s.Price", SP.ForeignSellTransaction.Price),
             New Col With {.Expr = "sp.DayCommission + sp.NightCommission", .Name = "Commission", .Type = GetType(Decimal)},
             C("sp.PandL", SP.PandL)})
        ' The order tables' columns follow the headers MainPage.BindData gives the client's grids.
        Def("LimitOrderDT", "LimitOrder lo", Fs("lo", L.LimitOrderNumber, L.Product, L.UpperLimit, L.LowerLimit, L.BuyorSell, L.Lots,
            L.ReachStatus, L.PlaceDate, L.LimitOrderType, L.StopLossLimit, L.StopProfitLimit, L.PliqTransactionNumber))
        Def("OKLimitOrderDT", "LimitOrder lo LEFT JOIN ""Transaction"" t ON t.TransactionNumber = lo.FinalTransactionNumber",
            {C("lo.LimitOrderNumber", L.LimitOrderNumber), C("t.TransactionDate", T.TransactionDate), C("t.Price", T.Price),
             C("lo.Product", L.Product), C("lo.UpperLimit", L.UpperLimit), C("lo.LowerLimit", L.LowerLimit), C("lo.Lots", L.Lots),
             C("lo.LimitOrderType", L.LimitOrderType), C("lo.FinalTransactionNumber", L.FinalTransactionNumber), C("lo.PlaceDate", L.PlaceDate)})
        Def("CancelLimitOrderDT", "LimitOrder lo", Fs("lo", L.LimitOrderNumber, L.Product, L.UpperLimit, L.LowerLimit, L.BuyorSell, L.Lots,
            L.ReachStatus, L.UpdateDate, L.LimitOrderType, L.StopLossLimit, L.StopProfitLimit, L.PliqTransactionNumber))
        Def("TodayTransactionDT", """Transaction"" t", Fs("t", T.TransactionNumber, T.TransactionDate, T.Product, T.Lots, T.Price, T.TransactionType))
        Def("MessageDT", "MessageToClient m", AllOf("m", S.MessageToClient))
        Def("Bar", "PriceRecord r", Fs("r", R.PriceDate, R.OpenAsk, R.HighAsk, R.LowAsk, R.CloseAsk, R.OpenBid, R.HighBid, R.LowBid, R.CloseBid))
    End Sub

    Private Function C(ByVal expr As String, ByVal f As ISField) As Col
        Return New Col With {.Expr = expr, .Name = f.Alias, .Type = f.DataType}
    End Function

    Private Function Fs(ByVal a As String, ByVal ParamArray fields() As ISField) As IEnumerable(Of Col)
        Return fields.Select(Function(f) C(a & "." & f.Name, f))
    End Function

    Private Function AllOf(ByVal a As String, ByVal t As ISTable) As IEnumerable(Of Col)
        Return Fs(a, t.Fields.ToArray())
    End Function

    Private Sub Def(ByVal name As String, ByVal from As String, ByVal cols As IEnumerable(Of Col))
        Dim sp As New Spec With {.From = from}
        sp.Cols.AddRange(cols)
        Specs(name) = sp
    End Sub

    ''' <summary>Rows of spec's table selected by tail (WHERE/ORDER ...), typed as the schema says.</summary>
    Public Function Load(ByVal spec As String, ByVal tail As String, ByVal ParamArray p() As Object) As DataTable
        Dim sp = Specs(spec)
        Dim sql = "SELECT " & String.Join(", ", sp.Cols.Select(Function(x) x.Expr & " AS """ & x.Name & """")) & " FROM " & sp.From & " " & tail
        Dim dt As New DataTable
        For Each x In sp.Cols
            dt.Columns.Add(x.Name, x.Type)
        Next
        AddRows(dt, ReadAll(Cn, sql, p, Nothing))
        Return dt
    End Function

    ''' <summary>Any query; column types from the declared column types, else from the values.</summary>
    Public Function Query(ByVal con As SqliteConnection, ByVal sql As String, ByVal ParamArray p() As Object) As DataTable
        Dim dt As New DataTable
        Dim rows = ReadAll(con, sql, p, dt)
        AddRows(dt, rows)
        Return dt
    End Function

    Private Function ReadAll(ByVal con As SqliteConnection, ByVal sql As String, ByVal p() As Object, ByVal typed As DataTable) As List(Of Object())
        Dim rows As New List(Of Object())
        Using cmd = Command(con, sql, p), r = cmd.ExecuteReader()
            Dim decl(r.FieldCount - 1) As String
            For i = 0 To r.FieldCount - 1
                Try
                    decl(i) = r.GetDataTypeName(i).ToUpperInvariant()
                Catch
                    decl(i) = ""
                End Try
            Next
            While r.Read()
                Dim a(r.FieldCount - 1) As Object
                r.GetValues(a)
                rows.Add(a)
            End While
            If typed IsNot Nothing Then
                For i = 0 To r.FieldCount - 1
                    typed.Columns.Add(r.GetName(i), ColType(decl(i), i, rows))
                Next
            End If
        End Using
        Return rows
    End Function

    Private Function ColType(ByVal decl As String, ByVal i As Integer, ByVal rows As List(Of Object())) As Type
        Select Case decl
            Case "DECIMAL" : Return GetType(Decimal)
            Case "INT" : Return GetType(Integer)
            Case "BIGINT" : Return GetType(Long)
            Case "BOOLEAN" : Return GetType(Boolean)
            Case "DATE", "DATETIME" : Return GetType(Date)
        End Select
        Dim t As Type = Nothing
        For Each a In rows
            If TypeOf a(i) Is String Then Return GetType(String)
            If TypeOf a(i) Is Double Then t = GetType(Decimal)
            If TypeOf a(i) Is Long AndAlso t Is Nothing Then t = GetType(Long)
        Next
        Return If(t, GetType(String))
    End Function

    Private Sub AddRows(ByVal dt As DataTable, ByVal rows As List(Of Object()))
        For Each a In rows
            Dim row = dt.NewRow()
            For i = 0 To dt.Columns.Count - 1
                row(i) = Wire.ConvertValue(a(i), dt.Columns(i).DataType)
            Next
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
    End Sub

    ''' <summary>Command with positional parameters @p0, @p1 ...</summary>
    Private Function Command(ByVal con As SqliteConnection, ByVal sql As String, ByVal p() As Object) As SqliteCommand
        Dim cmd = con.CreateCommand()
        cmd.CommandText = sql
        If con Is Cn Then cmd.Transaction = Tx
        For i = 0 To p.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, Arg(p(i)))
        Next
        Return cmd
    End Function

    Private Function Arg(ByVal v As Object) As Object
        If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
        If TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Inv)
        Return v
    End Function

    Public Function Exec(ByVal sql As String, ByVal ParamArray p() As Object) As Integer
        Using cmd = Command(Cn, sql, p)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>First value of the first row as SQLite gives it; Nothing when there is no row.</summary>
    Public Function Scalar(ByVal sql As String, ByVal ParamArray p() As Object) As Object
        Using cmd = Command(Cn, sql, p)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub InTx(ByVal a As Action)
        Tx = Cn.BeginTransaction()
        Try
            a()
            Tx.Commit()
        Catch
            Tx.Rollback()
            Throw
        Finally
            Tx.Dispose()
            Tx = Nothing
        End Try
    End Sub

    Public Function NextNumber(ByVal column As String, ByVal table As String) As Long
        Return CLng(Scalar("SELECT IFNULL(MAX(" & column & "), 0) + 1 FROM " & table))
    End Function

    ''' <summary>Trading-system date as stored ('yyyy-MM-dd').</summary>
    Public Function SystemDate() As String
        Return CStr(Scalar("SELECT SystemDate FROM SystemSetting"))
    End Function

    ''' <summary>Current time to the second.</summary>
    Public Function Stamp() As Date
        Dim t = Date.Now
        Return t.AddTicks(-(t.Ticks Mod TimeSpan.TicksPerSecond))
    End Function

    ''' <summary>Product's switches, safe range and margin, and the group's setting for it (Nothing if unknown).</summary>
    Public Function ProductRow(ByVal product As String, ByVal group As String) As DataRow
        Dim d = Query(Cn, "SELECT p.AllowDeal, p.BackOfficeAllowDeal, p.AllowLimitOrder AS PAllowLimit, " &
            "p.AllowAdvancedLimitOrder AS PAllowAdvanced, p.AllowOneDayLimitOrder AS PAllowOneDay, p.AllowOneWeekLimitOrder AS PAllowOneWeek, " &
            "p.Safe, p.MarginPerLot, g.* FROM Product p " &
            "JOIN GroupSetting g ON g.ProductName = p.ProductName AND g.GroupName = @p1 WHERE p.ProductName = @p0", product, group)
        Return If(d.Rows.Count = 0, Nothing, d.Rows(0))
    End Function

    ''' <summary>
    ''' The client library's price, spread and P&L calculations over the current prices and the group's settings,
    ''' the same tables the client gets at login.
    ''' </summary>
    Public Function Calc(ByVal group As String) As CurrencyFunction
        Return New CurrencyFunction(Load("SourcePriceDT", "ORDER BY p.Seq"), Load("SystemSettingDT", ""), Nothing, Nothing,
            Load("Group", "WHERE g.GroupName = @p0 ORDER BY p.Seq", group), Nothing, Nothing, Nothing, Nothing, Nothing)
    End Function

    Public Sub Log(ByVal s As String)
        Console.WriteLine(Date.Now.ToString("HH:mm:ss", Inv) & " " & s)
    End Sub
End Module
