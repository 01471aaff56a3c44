' Replacement for the vendor's FXClientUDLL: the dealing-server client (FXProcessLoginAndRC, FXClientProcess with its
' query client RC) and the price-server client (FXChartProcess). Events are raised on the UI dispatcher of the control
' handed in; RC.Query blocks the calling (UI) thread until the server's answer, which the reader thread hands over.
Imports System.Collections.Concurrent
Imports System.Text.Json.Nodes
Imports System.Threading
Imports FXClientUDLL.InfoSys
Imports Silverlight
Imports SocketManagedU

Namespace FXClientUDLL

    ''' <summary>Logs in right after connecting and runs read-only queries (RC).</summary>
    Public Class FXProcessLoginAndRC
        Inherits ClientProcess

        Private _userName As String
        Private _rc As RCClient

        Public Sub New(ByVal IPAddressString() As String, ByVal port As Integer, ByVal FirstTry As Integer, ByVal TryAllIP As Boolean, ByVal UserName As String, ByVal Password As String, ByVal CurrentForm As System.Windows.Controls.Control)
            MyBase.New(IPAddressString, port, FirstTry, TryAllIP, CurrentForm)
            _userName = UserName
            Me.Password = Password
            _rc = New RCClient(Me)
            Send(New FXMessageG.Login With {.UserName = UserName, .Password = Password})
        End Sub

        Public ReadOnly Property UserName As String
            Get
                Return _userName
            End Get
        End Property

        ''' <summary>The password in use (the caller updates it after a password change).</summary>
        Public Property Password As String

        Public ReadOnly Property RC As RCClient
            Get
                Return _rc
            End Get
        End Property

        Protected Overrides Sub OnFrame(ByVal f As JsonObject)
            If Wire.Kind(f) = "QueryResult" Then
                _rc.Deliver(f)
            Else
                MyBase.OnFrame(f)
            End If
        End Sub

        Protected Overrides Sub OnConnectionLost()
            _rc.FailAll()
        End Sub
    End Class

    ''' <summary>
    ''' Query client: Query(select, where[, orderBy[, groupBy]]) sends one SELECT with parameters and returns the rows as a
    ''' DataTable whose columns are the select aliases, typed by the select expressions, rows Unchanged.
    ''' </summary>
    Public Class RCClient
        Private ReadOnly Owner As ClientProcess
        Private NextId As Integer
        Private ReadOnly Pending As New ConcurrentDictionary(Of Integer, PendingQuery)
        ''' <summary>Seconds Query waits for the answer.</summary>
        Private Const TimeoutSeconds As Integer = 30

        Private Class PendingQuery
            Public ReadOnly Done As New ManualResetEventSlim(False)
            Public Result As JsonObject
        End Class

        Friend Sub New(ByVal owner As ClientProcess)
            Me.Owner = owner
        End Sub

        Public Function Query(ByVal sel As ISSelectArray, ByVal where As ISExpression, Optional ByVal orderBy As ISExpressionArray = Nothing, Optional ByVal groupBy As ISExpressionArray = Nothing) As DataTable
            Dim b As New ISSqlBuilder
            Dim sql = b.SelectSql(sel, where, orderBy, groupBy)
            Dim id = Interlocked.Increment(NextId)
            Dim p As New PendingQuery
            Pending(id) = p
            Try
                If Not Owner.Send(Wire.QueryFrame(id, sql, b.Params)) Then Throw New InvalidOperationException("Not connected to the server.")
                If Not p.Done.Wait(TimeSpan.FromSeconds(TimeoutSeconds)) Then Throw New TimeoutException("The server did not answer the query.")
            Finally
                Pending.TryRemove(id, Nothing)
            End Try
            If p.Result Is Nothing Then Throw New InvalidOperationException("The connection was lost during the query.")
            Dim errNode = p.Result("Error")
            If errNode IsNot Nothing Then Throw New InvalidOperationException("Query failed: " & errNode.GetValue(Of String)())
            Return Retype(Wire.JsonToTable(p.Result("Table")), sel)
        End Function

        ''' <summary>Columns named by the select aliases and typed by their expressions.</summary>
        Private Shared Function Retype(ByVal src As DataTable, ByVal sel As ISSelectArray) As DataTable
            Dim dt As New DataTable
            For i = 0 To sel.Items.Count - 1
                dt.Columns.Add(sel.Items(i).Alias, sel.Items(i).Expression.ResultType)
            Next
            If src IsNot Nothing Then
                For Each r As DataRow In src.Rows
                    Dim n = dt.NewRow()
                    For i = 0 To Math.Min(src.Columns.Count, dt.Columns.Count) - 1
                        n(i) = Wire.ConvertValue(r(i), dt.Columns(i).DataType)
                    Next
                    dt.Rows.Add(n)
                Next
            End If
            dt.AcceptChanges()
            Return dt
        End Function

        Friend Sub Deliver(ByVal f As JsonObject)
            Dim p As PendingQuery = Nothing
            If Pending.TryGetValue(f("Id").GetValue(Of Integer)(), p) Then
                p.Result = f
                p.Done.Set()
            End If
        End Sub

        Friend Sub FailAll()
            For Each p In Pending.Values
                p.Done.Set()
            Next
        End Sub
    End Class

    ''' <summary>The dealing-server client; the project's FXCustomerClient inherits it.</summary>
    Public Class FXClientProcess
        Inherits FXProcessLoginAndRC

        Public Event LoginVerifyResult(ByVal m As FXMessageG.LoginVerifyResult)
        Public Event ChangePasswordResult(ByVal m As FXMessageG.ChangePasswordResult)
        Public Event DuplicateKick()
        Public Event TransactionDealByDealerClient(ByVal m As FXMessageG.TransactionDealByDealerClient)
        Public Event NewLimitOrderResult(ByVal m As FXMessageG.NewLimitOrderResult)
        Public Event CancelLimitResult(ByVal m As FXMessageG.CancelLimitResult)

        ''' <summary>
        ''' Connects to the first reachable address of IPAddressString (from FirstTry; all of them when TryAllIP) at port,
        ''' then logs in with UserName/Password. HTTPAddress, MyISystem, HTTPAddressList, EncryptOrNot and KeepTables
        ''' are accepted for the callers and not used.
        ''' </summary>
        Public Sub New(ByVal IPAddressString() As String, ByVal port As Integer, ByVal FirstTry As Integer, ByVal TryAllIP As Boolean, ByVal HTTPAddress As String, ByVal UserName As String, ByVal Password As String, ByVal CurrentForm As System.Windows.Controls.Control, ByVal MyISystem As ISystem, ByVal HTTPAddressList As String(), ByVal EncryptOrNot As Boolean, ByVal KeepTables As Boolean)
            MyBase.New(IPAddressString, port, FirstTry, TryAllIP, UserName, Password, CurrentForm)
        End Sub

        Protected Overrides Sub OnMessage(ByVal m As Object, ByVal f As JsonObject)
            If TypeOf m Is FXMessageG.LoginVerifyResult Then
                Post(Sub() RaiseEvent LoginVerifyResult(CType(m, FXMessageG.LoginVerifyResult)))
            ElseIf TypeOf m Is FXMessageG.ChangePasswordResult Then
                Post(Sub() RaiseEvent ChangePasswordResult(CType(m, FXMessageG.ChangePasswordResult)))
            ElseIf TypeOf m Is FXMessageG.DuplicateKick Then
                Post(Sub() RaiseEvent DuplicateKick())
            ElseIf TypeOf m Is FXMessageG.TransactionDealByDealerClient Then
                Post(Sub() RaiseEvent TransactionDealByDealerClient(CType(m, FXMessageG.TransactionDealByDealerClient)))
            ElseIf TypeOf m Is FXMessageG.NewLimitOrderResult Then
                Post(Sub() RaiseEvent NewLimitOrderResult(CType(m, FXMessageG.NewLimitOrderResult)))
            ElseIf TypeOf m Is FXMessageG.CancelLimitResult Then
                Post(Sub() RaiseEvent CancelLimitResult(CType(m, FXMessageG.CancelLimitResult)))
            End If
        End Sub
    End Class

    ''' <summary>The price-server client; the project's ProccessMessageSocketClientPrice inherits it.</summary>
    Public Class FXChartProcess
        Inherits ClientProcess

        Public Event CorrectVersion(ByVal m As SystemMessageGroup.CorrectVersion)
        Public Event RemoveAllPriceSuccess(ByVal m As FXMessageG.RemoveAllPriceSuccess)

        ''' <summary>Connects to the first reachable address; HTTPAddress, MyISystem and EncryptOrNot are not used.</summary>
        Public Sub New(ByVal IPAddressString() As String, ByVal port As Integer, ByVal HTTPAddress As String, ByVal InterfaceControl As System.Windows.Controls.Control, ByVal MyISystem As ISystem, ByVal EncryptOrNot As Boolean)
            MyBase.New(IPAddressString, port, 0, True, InterfaceControl)
        End Sub

        ''' <summary>Forgets every price table received so far (row changes for them are then ignored). UI thread.</summary>
        Public Sub RemoveAllDT()
            Tables.Clear()
        End Sub

        Protected Overrides Sub OnMessage(ByVal m As Object, ByVal f As JsonObject)
            If TypeOf m Is SystemMessageGroup.CorrectVersion Then
                Post(Sub() RaiseEvent CorrectVersion(CType(m, SystemMessageGroup.CorrectVersion)))
            ElseIf TypeOf m Is FXMessageG.RemoveAllPriceSuccess Then
                Post(Sub() RaiseEvent RemoveAllPriceSuccess(CType(m, FXMessageG.RemoveAllPriceSuccess)))
            End If
        End Sub
    End Class

End Namespace
