' Replacement for the vendor's SocketManagedU: the TCP connection (ClientProcess), its cut events (ConnectionManaged)
' and the system messages. Frames are read on a background thread; every event is raised on the Dispatcher of the
' control handed to the constructor (Dispatcher.BeginInvoke), so the handlers run on the UI thread in arrival order.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.Json.Nodes
Imports System.Threading
Imports System.Windows.Threading
Imports Silverlight

Namespace SocketManagedU

    Public Class SystemMessageGroup
        ''' <summary>Sent by the price server on connect (version handshake).</summary>
        Public Class CorrectVersion
        End Class
    End Class

    ''' <summary>The connection as seen by handlers of the cut events.</summary>
    Public Class ConnectionManaged
        Public Event ConnectionCutManuallyIF(ByVal c As ConnectionManaged)
        Public Event ConnectionCutSuddenlyIF(ByVal c As ConnectionManaged, ByVal e As Exception)

        Friend Sub RaiseCutManually()
            RaiseEvent ConnectionCutManuallyIF(Me)
        End Sub

        Friend Sub RaiseCutSuddenly(ByVal e As Exception)
            RaiseEvent ConnectionCutSuddenlyIF(Me, e)
        End Sub
    End Class

    ''' <summary>
    ''' A TCP connection to one of the given addresses (tried in order from FirstTry) at the given port, made in the
    ''' constructor. Keeps the tables the server sends by name and applies its row inserts, updates and deletes.
    ''' </summary>
    Public Class ClientProcess
        ''' <summary>Ok and Ready both mean "connected".</summary>
        Public Enum EnumConnectionStatus
            Ok = 0
            Ready = 0
            NotConnected = 1
            Failed = 2
            Closed = 3
        End Enum

        Public Event ConnectResultEvent(ByVal IsLastTime As Boolean)
        Public Event ReConnectResultEvent(ByVal IsLastTime As Boolean)
        Public Event ConnectionCutManuallyIF(ByVal c As ConnectionManaged)
        Public Event ConnectionCutSuddenlyIF(ByVal c As ConnectionManaged, ByVal e As Exception)
        Public Event DataTableArrival(ByVal InterfaceDT As DataTable, ByVal name As String)
        Public Event IDataTableRowAfterInsert(ByVal dr As DataRow, ByVal index As Integer)
        Public Event IDataTableRowAfterUpdate(ByVal dr As DataRow, ByVal index As Integer, ByVal column As String)
        Public Event IDataTableRowAfterDelete(ByVal dt As DataTable, ByVal oldValues As Object())

        ''' <summary>Raises ConnectionCutManuallyIF / ConnectionCutSuddenlyIF together with this process's own events.</summary>
        Public WithEvents S As ConnectionManaged

        Public ConnectionStatus As EnumConnectionStatus = EnumConnectionStatus.NotConnected
        Public ConnectErrorMessage As String = ""
        ''' <summary>The address connected to (or the last one tried).</summary>
        Public IPA As String = ""

        ''' <summary>Received tables by name (case-insensitive); only touched on the UI thread.</summary>
        Protected ReadOnly Tables As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)
        Protected ReadOnly UI As Dispatcher
        Private Client As TcpClient
        Private Writer As StreamWriter
        Private Reader As StreamReader
        Private ClosedByUs As Boolean

        Public Sub New(ByVal IPAddressString() As String, ByVal port As Integer, ByVal FirstTry As Integer, ByVal TryAllIP As Boolean, ByVal CurrentForm As System.Windows.Controls.Control)
            UI = If(CurrentForm IsNot Nothing, CurrentForm.Dispatcher, Dispatcher.Main)
            S = New ConnectionManaged
            Dim err As Exception = Nothing
            Dim n = If(IPAddressString Is Nothing, 0, IPAddressString.Length)
            For k = 0 To n - 1
                IPA = IPAddressString((Math.Max(FirstTry, 0) + k) Mod n)
                Try
                    Dim c As New TcpClient
                    If Not c.ConnectAsync(IPA, port).Wait(5000) Then Throw New TimeoutException("Connecting to " & IPA & ":" & port & " timed out.")
                    Client = c
                    Exit For
                Catch ex As Exception
                    err = If(TypeOf ex Is AggregateException, ex.InnerException, ex)
                End Try
                If Not TryAllIP Then Exit For
            Next
            If Client Is Nothing Then
                ConnectionStatus = EnumConnectionStatus.Failed
                If err Is Nothing Then err = New SocketException(CInt(SocketError.HostNotFound))
                ConnectErrorMessage = err.Message
                Post(Sub()
                         RaiseEvent ConnectResultEvent(True)
                         RaiseEvent ConnectionCutSuddenlyIF(S, err)
                         S.RaiseCutSuddenly(err)
                     End Sub)
                Return
            End If
            Dim st = Client.GetStream()
            Writer = New StreamWriter(st, New UTF8Encoding(False))
            Reader = New StreamReader(st, New UTF8Encoding(False))
            ConnectionStatus = EnumConnectionStatus.Ok
            Post(Sub() RaiseEvent ConnectResultEvent(True))
            Dim t As New Thread(AddressOf ReadLoop) With {.IsBackground = True, .Name = "FXClient reader " & IPA & ":" & port}
            t.Start()
        End Sub

        ''' <summary>Runs a on the UI dispatcher.</summary>
        Protected Sub Post(ByVal a As Action)
            UI.BeginInvoke(a)
        End Sub

        ''' <summary>True once msg (a message object or a frame) is written to a live connection.</summary>
        Public Function Send(ByVal msg As Object) As Boolean
            If Writer Is Nothing OrElse ConnectionStatus <> EnumConnectionStatus.Ok Then Return False
            Try
                Wire.Write(Writer, msg)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Closes the connection; ConnectionCutManuallyIF follows on the UI thread.</summary>
        Public Sub CloseConnection()
            If Client Is Nothing OrElse ClosedByUs Then Return
            ClosedByUs = True
            ConnectionStatus = EnumConnectionStatus.Closed
            Try
                Client.Close()
            Catch ex As Exception
            End Try
            Post(Sub()
                     RaiseEvent ConnectionCutManuallyIF(S)
                     S.RaiseCutManually()
                 End Sub)
        End Sub

        Private Sub ReadLoop()
            Dim err As Exception = Nothing
            Try
                Do
                    Dim f = Wire.Read(Reader)
                    If f Is Nothing Then Exit Do
                    OnFrame(f)
                Loop
            Catch ex As Exception
                err = ex
            End Try
            OnConnectionLost()
            If ClosedByUs Then Return
            ConnectionStatus = EnumConnectionStatus.Closed
            If err Is Nothing Then err = New IOException("The server closed the connection.")
            Post(Sub()
                     RaiseEvent ConnectionCutSuddenlyIF(S, err)
                     S.RaiseCutSuddenly(err)
                 End Sub)
        End Sub

        ''' <summary>Called on the reader thread when the connection ends (before the cut events).</summary>
        Protected Overridable Sub OnConnectionLost()
        End Sub

        ''' <summary>Handles one frame on the reader thread: tables and row changes; messages go to OnMessage.</summary>
        Protected Overridable Sub OnFrame(ByVal f As JsonObject)
            Select Case Wire.Kind(f)
                Case "Table"
                    Dim name = f("Name").GetValue(Of String)()
                    Dim dt = Wire.JsonToTable(f)
                    Post(Sub()
                             Tables(name) = dt
                             RaiseEvent DataTableArrival(dt, name)
                         End Sub)
                Case "RowInsert"
                    Dim name = f("Table").GetValue(Of String)()
                    Dim values = Wire.Values(f, "Row")
                    Post(Sub() ApplyInsert(name, values))
                Case "RowUpdate"
                    Dim name = f("Table").GetValue(Of String)()
                    Dim key = f("Key").GetValue(Of String)()
                    Dim kv = Wire.FromJson(f("KeyValue"))
                    Dim values As New List(Of KeyValuePair(Of String, Object))
                    For Each p In f("Values").AsObject()
                        values.Add(New KeyValuePair(Of String, Object)(p.Key, Wire.FromJson(p.Value)))
                    Next
                    Post(Sub() ApplyUpdate(name, key, kv, values))
                Case "RowDelete"
                    Dim name = f("Table").GetValue(Of String)()
                    Dim key = f("Key").GetValue(Of String)()
                    Dim kv = Wire.FromJson(f("KeyValue"))
                    Post(Sub() ApplyDelete(name, key, kv))
                Case Else
                    Dim m = Wire.ToMessage(f)
                    If m IsNot Nothing Then OnMessage(m, f)
            End Select
        End Sub

        ''' <summary>Handles a message on the reader thread (subclasses post their events).</summary>
        Protected Overridable Sub OnMessage(ByVal m As Object, ByVal f As JsonObject)
        End Sub

        Private Function FindRow(ByVal dt As DataTable, ByVal key As String, ByVal keyValue As Object) As Integer
            If Not dt.Columns.Contains(key) Then Return -1
            Dim t = dt.Columns(key).DataType
            Dim k = Wire.ConvertValue(keyValue, t)
            For i = 0 To dt.Rows.Count - 1
                If Object.Equals(dt.Rows(i)(key), k) Then Return i
            Next
            Return -1
        End Function

        Private Sub ApplyInsert(ByVal name As String, ByVal values As Object())
            Dim dt As DataTable = Nothing
            If Not Tables.TryGetValue(name, dt) Then Return
            Dim r = dt.NewRow()
            For i = 0 To Math.Min(values.Length, dt.Columns.Count) - 1
                r(i) = Wire.ConvertValue(values(i), dt.Columns(i).DataType)
            Next
            dt.Rows.Add(r)
            r.AcceptChanges()
            RaiseEvent IDataTableRowAfterInsert(r, dt.Rows.Count - 1)
        End Sub

        Private Sub ApplyUpdate(ByVal name As String, ByVal key As String, ByVal keyValue As Object, ByVal values As List(Of KeyValuePair(Of String, Object)))
            Dim dt As DataTable = Nothing
            If Not Tables.TryGetValue(name, dt) Then Return
            Dim i = FindRow(dt, key, keyValue)
            If i < 0 Then Return
            Dim r = dt.Rows(i)
            Dim changed As New List(Of String)
            For Each kv In values
                If Not dt.Columns.Contains(kv.Key) Then Continue For
                Dim v = Wire.ConvertValue(kv.Value, dt.Columns(kv.Key).DataType)
                If Not Object.Equals(r(kv.Key), v) Then
                    r(kv.Key) = v
                    changed.Add(dt.Columns(kv.Key).ColumnName)
                End If
            Next
            r.AcceptChanges()
            For Each c In changed
                RaiseEvent IDataTableRowAfterUpdate(r, i, c)
            Next
        End Sub

        Private Sub ApplyDelete(ByVal name As String, ByVal key As String, ByVal keyValue As Object)
            Dim dt As DataTable = Nothing
            If Not Tables.TryGetValue(name, dt) Then Return
            Dim i = FindRow(dt, key, keyValue)
            If i < 0 Then Return
            Dim old = dt.Rows(i).ItemArray
            dt.Rows.RemoveAt(i)
            RaiseEvent IDataTableRowAfterDelete(dt, old)
        End Sub
    End Class

End Namespace
