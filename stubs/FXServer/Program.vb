' Stand-in for the dealing server (port 4502) and the chart price server (port 4507): start-up, connections,
' the price ticker and the price port. Usage: FXServer [--db FILE] [--port 4502] [--price-port 4507]
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.Json.Nodes
Imports System.Threading
Imports Silverlight
Imports SocketManagedU
Imports FXClientUDLL.FXMessageG

Public Module Program
    Public ReadOnly Sessions As New List(Of TradeSession)
    Public ReadOnly PriceSessions As New List(Of PriceSession)
    Public ReadOnly Periods As String() = {"OneMin", "FiveMin", "FifteenMin", "ThirtyMin", "OneHour", "OneDay", "OneWeek", "OneMonth"}
    ''' <summary>Live ticks per product (time, price), the newest last.</summary>
    Public ReadOnly Ticks As New Dictionary(Of String, List(Of KeyValuePair(Of Date, Decimal)))
    Private ReadOnly StartPrice As New Dictionary(Of String, Decimal)
    Private ReadOnly Rnd As New Random()

    Sub Main(ByVal args As String())
        Globalization.CultureInfo.DefaultThreadCurrentCulture = Globalization.CultureInfo.InvariantCulture
        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim file = Path.Combine(Path.GetTempPath(), "FXServer.db"), port = 4502, pricePort = 4507
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--db" : file = args(i + 1)
                Case "--port" : port = CInt(args(i + 1))
                Case "--price-port" : pricePort = CInt(args(i + 1))
            End Select
        Next
        Db.Open(Path.GetFullPath(file), Path.Combine(AppContext.BaseDirectory, "FXServer.sql"))
        For Each r As DataRow In Query(Cn, "SELECT ProductName, Price FROM Product").Rows
            StartPrice(r(0)) = r(1)
            Ticks(r(0)) = New List(Of KeyValuePair(Of Date, Decimal)) From {New KeyValuePair(Of Date, Decimal)(Stamp(), r(1))}
        Next
        Listen(port, Function() New TradeSession)
        Listen(pricePort, Function() New PriceSession)
        Log("FXServer: database " & DbFile & ", trading port " & port & ", price port " & pricePort)
        Do
            Thread.Sleep(1000 - Date.Now.Millisecond)
            SyncLock Gate
                Tick()
            End SyncLock
        Loop
    End Sub

    Private Sub Listen(ByVal port As Integer, ByVal make As Func(Of Conn))
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Dim t As New Thread(Sub()
                                Do
                                    make().Start(l.AcceptTcpClient())
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>Start of the bar of period that holds time t.</summary>
    Public Function Bucket(ByVal period As String, ByVal t As Date) As Date
        Dim m = New Date(t.Year, t.Month, t.Day, t.Hour, t.Minute, 0)
        Select Case period
            Case "FiveMin" : Return m.AddMinutes(-(t.Minute Mod 5))
            Case "FifteenMin" : Return m.AddMinutes(-(t.Minute Mod 15))
            Case "ThirtyMin" : Return m.AddMinutes(-(t.Minute Mod 30))
            Case "OneHour" : Return m.AddMinutes(-t.Minute)
            Case "OneDay" : Return t.Date
            Case "OneWeek" : Return t.Date.AddDays(-((CInt(t.DayOfWeek) + 6) Mod 7))
            Case "OneMonth" : Return New Date(t.Year, t.Month, 1)
            Case Else : Return m
        End Select
    End Function

    ''' <summary>
    ''' Moves every price by 1-3 points (turning back when it strays more than 1% from its start price), stores
    ''' price, session high/low and the bars of every period, then pushes the changes to the sessions.
    ''' </summary>
    Private Sub Tick()
        Dim t = Stamp()
        Dim ps = Query(Cn, "SELECT ProductName, Price, High, Low, Digit FROM Product ORDER BY Seq")
        Dim moved As New List(Of Object())
        InTx(Sub()
                 For Each r As DataRow In ps.Rows
                     Dim name As String = r("ProductName"), price As Decimal = r("Price"), digit As Integer = r("Digit")
                     Dim pt = CDec(Math.Pow(10, -digit))
                     Dim stp = Rnd.Next(1, 4) * If(Rnd.Next(2) = 0, -1, 1)
                     If Math.Abs(price + stp * pt - StartPrice(name)) > StartPrice(name) / 100 Then stp = -stp
                     Dim np = Math.Round(price + stp * pt, digit)
                     Dim hi As Decimal = If(r("High") Is DBNull.Value, np, Math.Max(CDec(r("High")), np))
                     Dim lo As Decimal = If(r("Low") Is DBNull.Value, np, Math.Min(CDec(r("Low")), np))
                     Exec("UPDATE Product SET Price = @p1, High = @p2, Low = @p3 WHERE ProductName = @p0", name, np, hi, lo)
                     For Each per In Periods
                         Exec("INSERT INTO PriceRecord VALUES (@p0, @p1, @p2, @p3, @p3, @p3, @p3, @p3, @p3, @p3, @p3) " &
                              "ON CONFLICT (ProductName, Period, PriceDate) DO UPDATE SET HighAsk = max(HighAsk, excluded.CloseAsk), " &
                              "LowAsk = min(LowAsk, excluded.CloseAsk), CloseAsk = excluded.CloseAsk, HighBid = max(HighBid, excluded.CloseBid), " &
                              "LowBid = min(LowBid, excluded.CloseBid), CloseBid = excluded.CloseBid", name, per, Bucket(per, t), np)
                     Next
                     Dim tl = Ticks(name)
                     tl.Add(New KeyValuePair(Of Date, Decimal)(t, np))
                     If tl.Count > 1000 Then tl.RemoveAt(0)
                     moved.Add(New Object() {name, np, hi, lo})
                 Next
             End Sub)
        Dim key = S.Product.ProductName.Alias
        For Each m In moved
            Dim v As New Dictionary(Of String, Object) From {{S.Product.Price.Alias, m(1)}, {S.Product.High.Alias, m(2)}, {S.Product.Low.Alias, m(3)}}
            For Each ts In Sessions
                ts.Send(Wire.RowUpdateFrame("SourcePriceDT", key, m(0), v))
            Next
        Next
        For Each p In PriceSessions
            p.Push(t)
        Next
    End Sub
End Module

''' <summary>One client connection: a reader thread handing frames to Handle, a writer thread emptying the outbox.</summary>
Public MustInherit Class Conn
    Protected Peer As String
    Private ReadOnly Outbox As New BlockingCollection(Of Object)

    Public Sub Start(ByVal c As TcpClient)
        Peer = c.Client.RemoteEndPoint.ToString()
        Dim ns = c.GetStream()
        Dim w As New StreamWriter(ns, New UTF8Encoding(False))
        Dim writer As New Thread(Sub()
                                     Try
                                         For Each f In Outbox.GetConsumingEnumerable()
                                             Wire.Write(w, f)
                                         Next
                                     Catch
                                     End Try
                                     c.Close()
                                 End Sub)
        Dim reader As New Thread(Sub()
                                     Dim rd As New StreamReader(ns, New UTF8Encoding(False))
                                     Try
                                         Opened()
                                         Do
                                             Dim f = Wire.Read(rd)
                                             If f Is Nothing Then Exit Do
                                             Try
                                                 Handle(f)
                                             Catch ex As Exception
                                                 Log("error from " & Peer & ": " & ex.Message)
                                             End Try
                                         Loop
                                     Catch
                                     End Try
                                     Closed()
                                     Outbox.CompleteAdding()
                                 End Sub)
        writer.IsBackground = True
        reader.IsBackground = True
        writer.Start()
        reader.Start()
    End Sub

    ''' <summary>Queues a frame (JsonObject or message object) for the client.</summary>
    Public Sub Send(ByVal frame As Object)
        Try
            Outbox.Add(frame)
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Protected MustOverride Sub Opened()
    Protected MustOverride Sub Handle(ByVal frame As JsonObject)
    Protected MustOverride Sub Closed()
End Class

''' <summary>Price port: CorrectVersion, RemoveAllPrice, RequestPrice and the live bars of the requested tables.</summary>
Public Class PriceSession
    Inherits Conn

    Private Class Subscription
        Public Product, Period, Table As String
        Public Last As Date
    End Class

    Private ReadOnly Subs As New List(Of Subscription)

    Protected Overrides Sub Opened()
        SyncLock Gate
            PriceSessions.Add(Me)
        End SyncLock
        Send(New SystemMessageGroup.CorrectVersion)
        Log("price connection " & Peer)
    End Sub

    Protected Overrides Sub Closed()
        SyncLock Gate
            PriceSessions.Remove(Me)
        End SyncLock
        Log("price connection closed " & Peer)
    End Sub

    Protected Overrides Sub Handle(ByVal frame As JsonObject)
        Dim m = Wire.ToMessage(frame)
        SyncLock Gate
            If TypeOf m Is RemoveAllPrice Then
                Subs.Clear()
                Send(New RemoveAllPriceSuccess)
            ElseIf TypeOf m Is RequestPrice Then
                Request(m)
            End If
        End SyncLock
    End Sub

    Private Sub Request(ByVal m As RequestPrice)
        Dim name = m.Product & "-" & m.Period, n = Math.Max(1, m.NumberOfHistorical)
        Dim dt As DataTable
        If Not Ticks.ContainsKey(If(m.Product, "")) Then
            Log("price request for unknown product " & m.Product)
            Return
        ElseIf m.Period = "Tick" Then
            dt = New DataTable
            dt.Columns.Add(PS.PriceRecord.PriceDate.Alias, GetType(Date))
            dt.Columns.Add(PS.PriceTickRecord.OpenAsk.Alias, GetType(Decimal))
            dt.Columns.Add(PS.PriceTickRecord.OpenBid.Alias, GetType(Decimal))
            Dim tl = Ticks(m.Product)
            For i = Math.Max(0, tl.Count - n) To tl.Count - 1
                Dim r = dt.NewRow()
                r(0) = tl(i).Key : r(1) = tl(i).Value : r(2) = tl(i).Value
                dt.Rows.Add(r)
            Next
            dt.AcceptChanges()
        ElseIf Array.IndexOf(Periods, m.Period) >= 0 Then
            dt = Load("Bar", "WHERE r.rowid IN (SELECT rowid FROM PriceRecord WHERE ProductName = @p0 AND Period = @p1 " &
                      "ORDER BY PriceDate DESC LIMIT @p2) ORDER BY r.PriceDate", m.Product, m.Period, n)
        Else
            Log("price request for unknown period " & m.Period)
            Return
        End If
        Send(Wire.TableFrame(name, dt))
        Subs.RemoveAll(Function(x) x.Table = name)
        Dim last = If(dt.Rows.Count = 0, Date.MinValue, CDate(dt.Rows(dt.Rows.Count - 1)(0)))
        Subs.Add(New Subscription With {.Product = m.Product, .Period = m.Period, .Table = name, .Last = last})
        Log("price table " & name & " (" & dt.Rows.Count & " rows) to " & Peer)
    End Sub

    ''' <summary>After a tick: a new tick row, or the current bar as an update (same bar) or an insert (new bar).</summary>
    Public Sub Push(ByVal t As Date)
        For Each su In Subs
            If su.Period = "Tick" Then
                Dim p = Ticks(su.Product).Last().Value
                Send(Wire.RowInsertFrame(su.Table, New Object() {t, p, p}))
                Continue For
            End If
            Dim b = Bucket(su.Period, t)
            Dim dt = Load("Bar", "WHERE r.ProductName = @p0 AND r.Period = @p1 AND r.PriceDate = @p2", su.Product, su.Period, b)
            If dt.Rows.Count = 0 Then Continue For
            If b = su.Last Then
                Dim v As New Dictionary(Of String, Object)
                For i = 1 To dt.Columns.Count - 1
                    v(dt.Columns(i).ColumnName) = dt.Rows(0)(i)
                Next
                Send(Wire.RowUpdateFrame(su.Table, dt.Columns(0).ColumnName, b, v))
            Else
                Send(Wire.RowInsertFrame(su.Table, dt.Rows(0).ItemArray))
                su.Last = b
            End If
        Next
    End Sub
End Class
