Partial Public Class ReportVB

    Friend WithEvents Report As Global.System.Windows.Controls.Grid
    Friend WithEvents ReportTo As Global.Stimulsoft.Report.Viewer.StiSLViewerControl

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/LoginEnter;component/ReportVB.xaml", Global.System.UriKind.Relative))
        Me.Report = CType(Me.FindName("Report"), Global.System.Windows.Controls.Grid)
        Me.ReportTo = CType(Me.FindName("ReportTo"), Global.Stimulsoft.Report.Viewer.StiSLViewerControl)
    End Sub
End Class
