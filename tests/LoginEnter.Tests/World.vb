Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One run of the program as a user has it: the server stand-in in its own process on a fresh
''' database (ports 4502 and 4507, as the program names them), and the program started in the host,
''' driven by the same typed actions. What the program prints ([window], [message] ...) is kept.
''' </summary>
Public Class World
    Implements IDisposable

    Private Shared server As Process
    Public ReadOnly Host As Global.Host.Actions
    Private ReadOnly output As New StringWriter
    Private ReadOnly oldOut As TextWriter = Console.Out
    Private mark As Integer

    Public Sub New()
        StartServer()
        ChildWindow.OpenWindows.Clear()
        MessageBox.NextResult = Nothing
        Console.SetOut(output)
        Host = Global.Host.Actions.Start()
    End Sub

    Public Shared Sub StartServer()
        StopServer()
        Dim db As String = Path.Combine(Path.GetTempPath(), "LoginEnterTests-" & Guid.NewGuid().ToString("N") & ".db")
        Dim psi As New ProcessStartInfo("dotnet", """" & Path.Combine(AppContext.BaseDirectory, "FXServer.dll") & """ --db """ & db & """")
        psi.RedirectStandardOutput = True
        psi.UseShellExecute = False
        server = Process.Start(psi)
        server.BeginOutputReadLine()
        Dim until As Date = Date.Now.AddSeconds(20)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", 4507)
                End Using
                Exit Do
            Catch ex As SocketException
                If Date.Now > until Then Throw
                System.Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    Public Shared Sub StopServer()
        If server Is Nothing Then Return
        If Not server.HasExited Then server.Kill(True) : server.WaitForExit()
        server = Nothing
    End Sub

    ''' <summary>Carries out typed actions, one per line, and returns what they printed.</summary>
    Public Function Run(ByVal ParamArray lines As String()) As String
        Dim o As String = ""
        For Each l As String In lines
            o &= Host.Run(l) & vbLf
        Next
        Return o
    End Function

    ''' <summary>What the program printed since the last call.</summary>
    Public Function Printed() As String
        Dim all As String = output.ToString()
        Dim s As String = all.Substring(mark)
        mark = all.Length
        Return s
    End Function

    Public Function Find(Of T)(ByVal name As String) As T
        Return CType(Host.Find(name), T)
    End Function

    ''' <summary>The items a data grid shows.</summary>
    Public Shared Function Rows(ByVal grid As DataGrid) As List(Of Object)
        Return CType(grid.ItemsSource, IEnumerable).Cast(Of Object).ToList()
    End Function

    ''' <summary>A cell of a data-grid item, read the way the grid's columns read it.</summary>
    Public Shared Function Cell(ByVal item As Object, ByVal column As String) As Object
        Return ComponentModel.TypeDescriptor.GetProperties(item)(column).GetValue(item)
    End Function

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Return Dispatcher.Main.RunUntil(condition, seconds)
    End Function

    Public ReadOnly Property Main As MainPage
        Get
            Return CType(Host.App.RootVisual, MainPage)
        End Get
    End Property

    ''' <summary>Logs in through the login dialog and waits for the main page or the failure message.</summary>
    Public Sub Login(Optional ByVal user As String = "demo", Optional ByVal password As String = "demo")
        Run("set layout.TextBox1 " & user, "set layout.PasswordBox1 " & password, "click layout.Button1")
        WaitFor(Function() Main.Visibility = Visibility.Visible OrElse output.ToString().Contains("[message]"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(oldOut)
        StopServer()
        Dispatcher.Main.RunFor(0.2)
        ChildWindow.OpenWindows.Clear()
    End Sub
End Class
