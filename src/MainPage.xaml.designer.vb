Partial Public Class MainPage

    Friend WithEvents MainLayout As Global.System.Windows.Controls.Grid
    Friend WithEvents Layout As Global.System.Windows.Controls.Grid
    Friend WithEvents Topmen As Global.LoginEnter.TopMenu
    Friend WithEvents TButton As Global.LoginEnter.MenuButton
    Friend WithEvents pgllg1 As Global.LoginEnter.PgLLg
    Friend WithEvents pgllg2 As Global.LoginEnter.PgLLg
    Friend WithEvents pgllg3 As Global.LoginEnter.PgLLg
    Friend WithEvents pgllg4 As Global.LoginEnter.PgLLg
    Friend WithEvents pgarry As Global.LoginEnter.PGArrchary
    Friend WithEvents pgchar As Global.LoginEnter.frmChartIGI

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.MainLayout = CType(Me.FindName("MainLayout"), Global.System.Windows.Controls.Grid)
        Me.Layout = CType(Me.FindName("Layout"), Global.System.Windows.Controls.Grid)
        Me.Topmen = CType(Me.FindName("Topmen"), Global.LoginEnter.TopMenu)
        Me.TButton = CType(Me.FindName("TButton"), Global.LoginEnter.MenuButton)
        Me.pgllg1 = CType(Me.FindName("pgllg1"), Global.LoginEnter.PgLLg)
        Me.pgllg2 = CType(Me.FindName("pgllg2"), Global.LoginEnter.PgLLg)
        Me.pgllg3 = CType(Me.FindName("pgllg3"), Global.LoginEnter.PgLLg)
        Me.pgllg4 = CType(Me.FindName("pgllg4"), Global.LoginEnter.PgLLg)
        Me.pgarry = CType(Me.FindName("pgarry"), Global.LoginEnter.PGArrchary)
        Me.pgchar = CType(Me.FindName("pgchar"), Global.LoginEnter.frmChartIGI)
    End Sub
End Class
