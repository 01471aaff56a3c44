' Stand-in for the Silverlight runtime: the UI dispatcher (one queue, one loop) and DispatcherTimer.
'
' Pump API (for the host program and tests); everything queued runs on the thread that pumps:
'   Dispatcher.Main.RunUntil(condition As Func(Of Boolean), timeoutSeconds As Double) As Boolean
'       runs queued work, due timer ticks and storyboard completions until condition() is True
'       (checked between items) or the timeout passes; returns condition().
'   Dispatcher.Main.RunFor(seconds As Double)   runs the loop for that many seconds.
'   Dispatcher.Main.RunPending()                runs what is due now, then returns.
' BeginInvoke may be called from any thread. An exception in queued work goes to
' Application.UnhandledException and is printed as "[error] message".
Imports System.Threading

Namespace System.Windows.Threading

    Public Class Dispatcher
        Public Shared ReadOnly Main As New Dispatcher

        Private ReadOnly queue As New Queue(Of Action)
        Private ReadOnly timers As New List(Of DispatcherTimer)
        Private ReadOnly signal As New AutoResetEvent(False)
        Private ReadOnly clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Friend ReadOnly Property Now As TimeSpan
            Get
                Return clock.Elapsed
            End Get
        End Property

        Public Sub BeginInvoke(ByVal a As Action)
            SyncLock queue
                queue.Enqueue(a)
            End SyncLock
            signal.Set()
        End Sub

        Friend Sub AddTimer(ByVal t As DispatcherTimer)
            SyncLock timers
                If Not timers.Contains(t) Then timers.Add(t)
            End SyncLock
            signal.Set()
        End Sub

        Friend Sub RemoveTimer(ByVal t As DispatcherTimer)
            SyncLock timers
                timers.Remove(t)
            End SyncLock
        End Sub

        ''' <summary>Runs one due item (queued work first, then the earliest due timer); False if none was due.</summary>
        Private Function RunOne() As Boolean
            Dim a As Action = Nothing
            SyncLock queue
                If queue.Count > 0 Then a = queue.Dequeue()
            End SyncLock
            If a Is Nothing Then
                Dim due As DispatcherTimer = Nothing
                SyncLock timers
                    For Each t As DispatcherTimer In timers
                        If t.DueAt <= Now AndAlso (due Is Nothing OrElse t.DueAt < due.DueAt) Then due = t
                    Next
                End SyncLock
                If due Is Nothing Then Return False
                a = AddressOf due.Fire
            End If
            Invoke(a)
            Return True
        End Function

        ''' <summary>Runs an action as the UI thread does: a failure goes to Application.UnhandledException.</summary>
        Public Shared Sub Invoke(ByVal a As Action)
            Try
                a()
            Catch ex As Exception
                ReportError(ex)
            End Try
        End Sub

        Public Shared Sub ReportError(ByVal ex As Exception)
            If TypeOf ex Is Reflection.TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then ex = ex.InnerException
            Console.WriteLine("[error] " & ex.GetType().Name & ": " & ex.Message)
            Try
                If Application.Current IsNot Nothing Then Application.Current.RaiseUnhandledException(ex)
            Catch
            End Try
        End Sub

        Public Sub RunPending()
            Dim n As Integer = 0
            While n < 10000 AndAlso RunOne()
                n += 1
            End While
        End Sub

        Public Function RunUntil(ByVal condition As Func(Of Boolean), ByVal timeoutSeconds As Double) As Boolean
            Dim deadline As TimeSpan = Now + TimeSpan.FromSeconds(timeoutSeconds)
            Do
                If condition IsNot Nothing AndAlso condition() Then Return True
                If Now >= deadline Then Exit Do
                If Not RunOne() Then
                    Dim waitMs As Double = Math.Min(20, (deadline - Now).TotalMilliseconds)
                    SyncLock timers
                        For Each t As DispatcherTimer In timers
                            waitMs = Math.Min(waitMs, (t.DueAt - Now).TotalMilliseconds)
                        Next
                    End SyncLock
                    If waitMs > 0 Then signal.WaitOne(CInt(Math.Ceiling(waitMs)))
                End If
            Loop
            Return condition IsNot Nothing AndAlso condition()
        End Function

        Public Sub RunFor(ByVal seconds As Double)
            RunUntil(Nothing, seconds)
        End Sub
    End Class

    ''' <summary>Ticks on the dispatcher every Interval while started; setting Interval restarts the count.</summary>
    Public Class DispatcherTimer
        Private _interval As TimeSpan
        Friend DueAt As TimeSpan

        Public Event Tick As EventHandler

        Public Property IsEnabled As Boolean

        Public Property Interval As TimeSpan
            Get
                Return _interval
            End Get
            Set(ByVal value As TimeSpan)
                _interval = value
                If IsEnabled Then DueAt = Dispatcher.Main.Now + value
            End Set
        End Property

        Public Sub Start()
            DueAt = Dispatcher.Main.Now + _interval
            IsEnabled = True
            Dispatcher.Main.AddTimer(Me)
        End Sub

        Public Sub [Stop]()
            IsEnabled = False
            Dispatcher.Main.RemoveTimer(Me)
        End Sub

        Friend Sub Fire()
            DueAt = Dispatcher.Main.Now + If(_interval > TimeSpan.Zero, _interval, TimeSpan.FromMilliseconds(1))
            RaiseEvent Tick(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
