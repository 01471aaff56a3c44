' Stand-in for the ModulusFE StockChartX line studies: the study objects and the catalogue of study types.
Imports System.Collections.Generic
Imports System.Windows.Media
Imports ModulusFE.LineStudies

Namespace ModulusFE.LineStudies

    ''' <summary>A line study the user draws on the chart; the stand-in keeps its type, key, stroke and creation arguments.</summary>
    Public Class LineStudy
        Public Enum StudyTypeEnum
            Ellipse = 0
            ErrorChannel = 1
            FibonacciArcs = 2
            FibonacciFan = 3
            FibonacciRetracements = 4
            FibonacciTimeZones = 5
            GannFan = 6
            HorizontalLine = 7
            QuadrantLines = 8
            RaffRegression = 9
            Rectangle = 10
            SpeedLines = 11
            TironeLevels = 12
            TrendLine = 13
            AndrewsPitchfork = 14
            CrossStudy = 15
            ImageObject = 16
            StaticText = 17
            VerticalLine = 18
        End Enum

        Friend Panel As ChartPanel
        Public Property Key As String
        Public Property StudyType As StudyTypeEnum
        Public Property Stroke As Brush
        Public Property Parameters As Object()
        Public Property StrokeThickness As Double = 1
        Public Property StrokeType As LinePattern = LinePattern.Solid
        ''' <summary>Set by the user's click on the chart.</summary>
        Public Property Selected As Boolean

        ''' <summary>The user's click on the study: it becomes the chart's one selected object.</summary>
        Public Sub PerformClick()
            Panel.Chart.SelectOnly(Me)
        End Sub

        ''' <summary>Type, key and stroke colour.</summary>
        Public Overrides Function ToString() As String
            Return StudyType.ToString() & " " & Key & If(TypeOf Stroke Is SolidColorBrush, " " & CType(Stroke, SolidColorBrush).Color.ToString(), "")
        End Function
    End Class

    Public Class ImageObject
        Inherits LineStudy
        Public Enum ImageAlign
            Center = 0
            RightTop = 8
        End Enum
        Public Property Align As ImageAlign = ImageAlign.Center
    End Class

    Public Class StaticText
        Inherits LineStudy
        Public Property Text As String = ""
    End Class

End Namespace

Namespace ModulusFE

    ''' <summary>
    ''' The line-study catalogue. Indexes 0-13 are the named line studies in alphabetical order (the chart
    ''' menus index them so), 14 VerticalLine, then the special studies.
    ''' </summary>
    Public NotInheritable Class StockChartX_LineStudiesParams
        Public Class LineStudyParams
            Public Property StudyTypeEnum As LineStudy.StudyTypeEnum
            Public Property Name As String
            Public Overrides Function ToString() As String
                Return Name
            End Function
        End Class

        Private Shared ReadOnly _types As LineStudyParams() = Make()

        Private Shared Function Make() As LineStudyParams()
            Dim l As New List(Of LineStudyParams)
            For Each t As LineStudy.StudyTypeEnum In {LineStudy.StudyTypeEnum.Ellipse, LineStudy.StudyTypeEnum.ErrorChannel,
                    LineStudy.StudyTypeEnum.FibonacciArcs, LineStudy.StudyTypeEnum.FibonacciFan, LineStudy.StudyTypeEnum.FibonacciRetracements,
                    LineStudy.StudyTypeEnum.FibonacciTimeZones, LineStudy.StudyTypeEnum.GannFan, LineStudy.StudyTypeEnum.HorizontalLine,
                    LineStudy.StudyTypeEnum.QuadrantLines, LineStudy.StudyTypeEnum.RaffRegression, LineStudy.StudyTypeEnum.Rectangle,
                    LineStudy.StudyTypeEnum.SpeedLines, LineStudy.StudyTypeEnum.TironeLevels, LineStudy.StudyTypeEnum.TrendLine,
                    LineStudy.StudyTypeEnum.VerticalLine, LineStudy.StudyTypeEnum.AndrewsPitchfork, LineStudy.StudyTypeEnum.CrossStudy,
                    LineStudy.StudyTypeEnum.ImageObject, LineStudy.StudyTypeEnum.StaticText}
                l.Add(New LineStudyParams With {.StudyTypeEnum = t, .Name = t.ToString()})
            Next
            Return l.ToArray()
        End Function

        Public Shared ReadOnly Property LineStudiesTypes As IEnumerable(Of LineStudyParams)
            Get
                Return _types
            End Get
        End Property
    End Class

End Namespace
