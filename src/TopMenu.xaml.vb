Imports System.Windows.Controls
Imports System.Windows.Threading

Partial Public Class TopMenu
    Inherits UserControl
    ''' <summary>
    ''' Once the control loads, this timer ticks every second and each tick rewrites the clock text.
    ''' </summary>
    Public WithEvents time As New DispatcherTimer

    Public Sub Time_Tick(ByVal t As Object, ByVal e As System.EventArgs) Handles time.Tick
        ' Shows the date, 24-hour time and abbreviated weekday name in the current culture.
        TimeOut.Text = Now.ToString("yyyy-MM-dd HH:mm:ss ddd")
    End Sub
    Public Sub Topmenu_Loaded() Handles Me.Loaded
        ' Timer starts on Loaded, not in the constructor.
        time.Interval = New TimeSpan(0, 0, 1)
        time.Start()
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
