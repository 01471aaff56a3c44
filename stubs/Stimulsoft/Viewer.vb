' Stand-in for the Stimulsoft Silverlight report viewer: holds the rendered report; ToString gives the
' rendered pages as text lines (what the host prints for the control).
Imports System.Text
Imports System.Windows.Controls

Namespace Stimulsoft.Report.Viewer
    Public Class StiSLViewerControl
        Inherits Control

        Public Property Report As StiReport
        Public Property ReportZoom As Double

        Public Overrides Function ToString() As String
            If Report Is Nothing Then Return ""
            Dim sb As New StringBuilder()
            For Each page In Report.RenderedPages
                sb.AppendLine("--- page " & page.Number & " of " & Report.RenderedPages.Count & " ---")
                For Each line In page.Lines()
                    sb.AppendLine(line)
                Next
            Next
            Return sb.ToString().TrimEnd()
        End Function
    End Class
End Namespace
