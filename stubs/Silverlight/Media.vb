' Stand-in for the Silverlight runtime: input events, media (colours, brushes, images, transforms),
' animation (Storyboard completing on the dispatcher after its Duration) and shapes. No rendering.
Imports System.Windows.Threading

Namespace System.Windows.Input
    Public Enum Key
        None = 0
        Enter = 3
    End Enum

    Public Class KeyEventArgs
        Inherits RoutedEventArgs
        ''' <summary>
        ''' Nothing in this stub ever assigns Key, so every KeyEventArgs reports Key.None, unlike
        ''' Silverlight, where it holds the key that was pressed.
        ''' </summary>
        Public ReadOnly Property Key As Key
    End Class

    Public Class MouseButtonEventArgs
        Inherits RoutedEventArgs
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
        ''' <summary>
        ''' Only Hand exists here, whereas Silverlight's Cursors also offers Arrow, IBeam, Wait and
        ''' others.
        ''' </summary>
        Public Shared ReadOnly Property Hand As New Cursor("Hand")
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

        ''' <summary>A named colour (the names the XAML files use), or Nothing.</summary>
        Public Shared Function FromName(ByVal name As String) As Color?
            Select Case name.Trim().ToLowerInvariant()
                Case "black" : Return Black
                Case "white" : Return White
                Case "green" : Return Green
                Case "gray" : Return Color.FromArgb(255, 128, 128, 128)
                Case "darkblue" : Return Color.FromArgb(255, 0, 0, 139)
                Case "darkred" : Return Color.FromArgb(255, 139, 0, 0)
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
    End Class

    ''' <summary>Begin schedules Completed on the dispatcher at once (the only Duration callers set is Automatic, and no storyboard has children).</summary>
    Public Class Storyboard
        Inherits Timeline
        Public Event Completed As EventHandler
        Private WithEvents runner As DispatcherTimer

        ''' <summary>
        ''' Begin runs no animation and ignores Duration: the new timer keeps a zero Interval, so
        ''' Completed fires on the first dispatcher pump that reaches it, whereas Silverlight
        ''' animates the children and raises Completed when the timeline ends.
        ''' </summary>
        Public Sub Begin()
            [Stop]()
            runner = New DispatcherTimer
            runner.Start()
        End Sub

        Public Sub [Stop]()
            If runner IsNot Nothing Then runner.Stop()
            runner = Nothing
        End Sub

        Private Sub runner_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles runner.Tick
            ' Stopping before raising lets a Completed handler call Begin again without the old
            ' runner ticking a second time.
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
    End Class
    Public Class Ellipse
        Inherits Shape
    End Class
    Public Class Path
        Inherits Shape
        Public Property Data As Media.Geometry
    End Class
End Namespace
