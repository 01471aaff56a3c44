' Stand-in for the Silverlight runtime: input events, media (colours, brushes, images, transforms),
' animation (Storyboard completing on the dispatcher after its Duration) and shapes. No rendering.
Imports System.Windows.Threading

Namespace System.Windows.Input
    Public Enum Key
        None = 0
        Back = 1
        Tab = 2
        Enter = 3
        Shift = 4
        Ctrl = 5
        Alt = 6
        Escape = 8
        Space = 9
        Left = 14
        Up = 15
        Right = 16
        Down = 17
        Delete = 19
    End Enum

    Public Class KeyEventArgs
        Inherits RoutedEventArgs
        Public ReadOnly Property Key As Key
        Public Property Handled As Boolean
        Public Sub New(ByVal k As Key)
            Key = k
        End Sub
    End Class

    Public Class MouseButtonEventArgs
        Inherits RoutedEventArgs
        Public Property Handled As Boolean
        Public Property ClickCount As Integer = 1
    End Class

    Public Delegate Sub KeyEventHandler(ByVal sender As Object, ByVal e As KeyEventArgs)
    Public Delegate Sub MouseButtonEventHandler(ByVal sender As Object, ByVal e As MouseButtonEventArgs)

    Public NotInheritable Class Cursor
        Private ReadOnly _name As String
        Friend Sub New(ByVal name As String)
            _name = name
        End Sub
        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    Public NotInheritable Class Cursors
        Public Shared ReadOnly Property Arrow As New Cursor("Arrow")
        Public Shared ReadOnly Property Hand As New Cursor("Hand")
        Public Shared ReadOnly Property Wait As New Cursor("Wait")
        Public Shared ReadOnly Property IBeam As New Cursor("IBeam")
        Public Shared ReadOnly Property None As New Cursor("None")
    End Class
End Namespace

Namespace System.Windows.Media
    Public Structure Color
        Public Property A As Byte
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
        Public Shared Function FromArgb(ByVal a As Byte, ByVal r As Byte, ByVal g As Byte, ByVal b As Byte) As Color
            Return New Color With {.A = a, .R = r, .G = g, .B = b}
        End Function
        Public Overrides Function ToString() As String
            Return "#" & A.ToString("X2") & R.ToString("X2") & G.ToString("X2") & B.ToString("X2")
        End Function
        Public Shared Operator =(ByVal x As Color, ByVal y As Color) As Boolean
            Return x.A = y.A AndAlso x.R = y.R AndAlso x.G = y.G AndAlso x.B = y.B
        End Operator
        Public Shared Operator <>(ByVal x As Color, ByVal y As Color) As Boolean
            Return Not x = y
        End Operator
    End Structure

    Public NotInheritable Class Colors
        Public Shared ReadOnly Property Black As Color = Color.FromArgb(255, 0, 0, 0)
        Public Shared ReadOnly Property White As Color = Color.FromArgb(255, 255, 255, 255)
        Public Shared ReadOnly Property Red As Color = Color.FromArgb(255, 255, 0, 0)
        Public Shared ReadOnly Property Green As Color = Color.FromArgb(255, 0, 128, 0)
        Public Shared ReadOnly Property Blue As Color = Color.FromArgb(255, 0, 0, 255)
        Public Shared ReadOnly Property Yellow As Color = Color.FromArgb(255, 255, 255, 0)
        Public Shared ReadOnly Property Gray As Color = Color.FromArgb(255, 128, 128, 128)
        Public Shared ReadOnly Property LightGray As Color = Color.FromArgb(255, 211, 211, 211)
        Public Shared ReadOnly Property DarkGray As Color = Color.FromArgb(255, 169, 169, 169)
        Public Shared ReadOnly Property Orange As Color = Color.FromArgb(255, 255, 165, 0)
        Public Shared ReadOnly Property Purple As Color = Color.FromArgb(255, 128, 0, 128)
        Public Shared ReadOnly Property Brown As Color = Color.FromArgb(255, 165, 42, 42)
        Public Shared ReadOnly Property Cyan As Color = Color.FromArgb(255, 0, 255, 255)
        Public Shared ReadOnly Property Magenta As Color = Color.FromArgb(255, 255, 0, 255)
        Public Shared ReadOnly Property Transparent As Color = Color.FromArgb(0, 255, 255, 255)

        ''' <summary>A named colour (the Silverlight names plus the common web names used in XAML), or Nothing.</summary>
        Public Shared Function FromName(ByVal name As String) As Color?
            Select Case name.Trim().ToLowerInvariant()
                Case "black" : Return Black
                Case "white" : Return White
                Case "red" : Return Red
                Case "green" : Return Green
                Case "blue" : Return Blue
                Case "yellow" : Return Yellow
                Case "gray", "grey" : Return Gray
                Case "lightgray" : Return LightGray
                Case "darkgray" : Return DarkGray
                Case "orange" : Return Orange
                Case "purple" : Return Purple
                Case "brown" : Return Brown
                Case "cyan", "aqua" : Return Cyan
                Case "magenta" : Return Magenta
                Case "transparent" : Return Transparent
                Case "darkblue" : Return Color.FromArgb(255, 0, 0, 139)
                Case "darkred" : Return Color.FromArgb(255, 139, 0, 0)
                Case "darkgreen" : Return Color.FromArgb(255, 0, 100, 0)
                Case "navy" : Return Color.FromArgb(255, 0, 0, 128)
                Case "lightblue" : Return Color.FromArgb(255, 173, 216, 230)
                Case "lightgreen" : Return Color.FromArgb(255, 144, 238, 144)
                Case "lightyellow" : Return Color.FromArgb(255, 255, 255, 224)
                Case "silver" : Return Color.FromArgb(255, 192, 192, 192)
                Case "gold" : Return Color.FromArgb(255, 255, 215, 0)
                Case "maroon" : Return Color.FromArgb(255, 128, 0, 0)
                Case "olive" : Return Color.FromArgb(255, 128, 128, 0)
                Case "teal" : Return Color.FromArgb(255, 0, 128, 128)
                Case "lime" : Return Color.FromArgb(255, 0, 255, 0)
                Case "whitesmoke" : Return Color.FromArgb(255, 245, 245, 245)
                Case "steelblue" : Return Color.FromArgb(255, 70, 130, 180)
                Case "skyblue" : Return Color.FromArgb(255, 135, 206, 235)
                Case "aliceblue" : Return Color.FromArgb(255, 240, 248, 255)
                Case "beige" : Return Color.FromArgb(255, 245, 245, 220)
                Case "ivory" : Return Color.FromArgb(255, 255, 255, 240)
            End Select
            Return Nothing
        End Function
    End Class

    Public MustInherit Class Brush
        Inherits DependencyObject
    End Class

    Public Class SolidColorBrush
        Inherits Brush
        Public Property Color As Color
        Public Sub New()
        End Sub
        Public Sub New(ByVal c As Color)
            Color = c
        End Sub
        Public Overrides Function ToString() As String
            Return Color.ToString()
        End Function
    End Class

    Public MustInherit Class ImageSource
        Inherits DependencyObject
    End Class

    Public Class FontFamily
        Public ReadOnly Property Source As String
        Public Sub New(ByVal familyName As String)
            Source = familyName
        End Sub
        Public Overrides Function ToString() As String
            Return Source
        End Function
    End Class

    Public Class Transform
        Inherits DependencyObject
    End Class
    Public Class RotateTransform
        Inherits Transform
        Public Property Angle As Double
        Public Property CenterX As Double
        Public Property CenterY As Double
    End Class

    ''' <summary>Geometry is kept as its path-markup text.</summary>
    Public Class Geometry
        Inherits DependencyObject
        Public Property Data As String
        Public Overrides Function ToString() As String
            Return Data
        End Function
    End Class

    Public Enum Stretch
        None
        Fill
        Uniform
        UniformToFill
    End Enum
End Namespace

Namespace System.Windows.Media.Imaging
    Public Class BitmapImage
        Inherits ImageSource
        Public Property UriSource As Uri
        Public Sub New()
        End Sub
        Public Sub New(ByVal uriSource As Uri)
            Me.UriSource = uriSource
        End Sub
        Public Overrides Function ToString() As String
            Return If(UriSource Is Nothing, "", UriSource.OriginalString)
        End Function
    End Class
End Namespace

Namespace System.Windows.Media.Animation
    Public Class Timeline
        Inherits DependencyObject
        Public Property Duration As Duration
        Public Property BeginTime As TimeSpan?
        Public Property AutoReverse As Boolean
        Public Property RepeatBehavior As Object
    End Class

    ''' <summary>Begin schedules Completed on the dispatcher after Duration (Automatic: the longest child, else at once).</summary>
    Public Class Storyboard
        Inherits Timeline
        Public ReadOnly Property Children As New List(Of Timeline)
        Public Event Completed As EventHandler
        Private WithEvents runner As DispatcherTimer

        Public Sub Begin()
            [Stop]()
            Dim span As TimeSpan = TimeSpan.Zero
            If Duration.HasTimeSpan Then
                span = Duration.TimeSpan
            Else
                For Each c As Timeline In Children
                    If c.Duration.HasTimeSpan AndAlso c.Duration.TimeSpan > span Then span = c.Duration.TimeSpan
                Next
            End If
            runner = New DispatcherTimer With {.Interval = span}
            runner.Start()
        End Sub

        Public Sub [Stop]()
            If runner IsNot Nothing Then runner.Stop()
            runner = Nothing
        End Sub

        Private Sub runner_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles runner.Tick
            [Stop]()
            RaiseEvent Completed(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace

Namespace System.Windows.Shapes
    Public Class Shape
        Inherits FrameworkElement
        Public Property Fill As Media.Brush
        Public Property Stroke As Media.Brush
        Public Property StrokeThickness As Double = 1
        Public Property Stretch As Media.Stretch
    End Class
    Public Class Rectangle
        Inherits Shape
        Public Property RadiusX As Double
        Public Property RadiusY As Double
    End Class
    Public Class Ellipse
        Inherits Shape
    End Class
    Public Class Path
        Inherits Shape
        Public Property Data As Media.Geometry
    End Class
End Namespace
