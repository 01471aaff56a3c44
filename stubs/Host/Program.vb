' Stand-in for the browser's Silverlight plug-in: the console program. It starts LoginEnter's App and feeds
' each line of standard input to Actions.Run, running the UI dispatcher between lines.
' Usage: dotnet run --project stubs/Host [-- --source URL]
Imports System.Collections.Concurrent
Imports System.Windows.Threading

Module Program
    Function Main(ByVal args As String()) As Integer
        Console.OutputEncoding = Text.Encoding.UTF8
        Dim source As String = Nothing
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--source" Then source = args(i + 1)
        Next
        Dim lines As New ConcurrentQueue(Of String)
        Dim eof As Boolean = False
        Dim reader As New Threading.Thread(Sub()
                                               Do
                                                   Dim l As String = Console.ReadLine()
                                                   If l Is Nothing Then Exit Do
                                                   lines.Enqueue(l)
                                               Loop
                                               eof = True
                                           End Sub) With {.IsBackground = True}
        Dim a As Actions = Actions.Start(source)
        reader.Start()
        Do
            Dispatcher.Main.RunUntil(Function() Not lines.IsEmpty OrElse eof, 3600)
            Dim line As String = Nothing
            If lines.TryDequeue(line) Then
                Dim output As String = a.Run(line)
                If output <> "" Then Console.WriteLine(output)
                If a.QuitRequested Then Exit Do
            ElseIf eof Then
                a.Run("quit")
                Exit Do
            End If
        Loop
        Console.Out.Flush()
        Environment.Exit(0)
        Return 0
    End Function
End Module
