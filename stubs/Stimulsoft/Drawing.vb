' Stand-in for Stimulsoft Reports: the drawing values the generated report code sets (borders, brushes, caps,
' text options, rectangles) and the System.Drawing font types its Silverlight designers name. Only
' ClientRectangle is read back (band heights and text order); the rest is accepted and ignored.
Namespace System.Drawing
    Public Enum FontStyle
        Regular = 0
        Bold = 1
    End Enum

    Public Enum GraphicsUnit
        Point = 3
    End Enum

    Public Enum StringTrimming
        None = 0
    End Enum

    ''' <summary>
    ''' Each constructor in this stub has an empty body, so the family name, size, style, unit and
    ''' character set are all dropped. System.Drawing.Font, by contrast, keeps them and gives them
    ''' back through properties such as Name, Size and Style.
    ''' </summary>
    Public Class Font
        Public Sub New(ByVal familyName As String, ByVal emSize As Single)
        End Sub

        Public Sub New(ByVal familyName As String, ByVal emSize As Single, ByVal style As FontStyle)
        End Sub

        Public Sub New(ByVal familyName As String, ByVal emSize As Single, ByVal style As FontStyle, ByVal unit As GraphicsUnit, ByVal gdiCharSet As Byte)
        End Sub
    End Class
End Namespace

Namespace System.Drawing.Text
    Public Enum HotkeyPrefix
        None = 0
    End Enum
End Namespace

Namespace Stimulsoft.Base.Drawing
    Public Structure RectangleD
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub

        Public Property X As Double
        Public Property Y As Double
        Public Property Width As Double
        Public Property Height As Double
    End Structure

    <Flags()>
    Public Enum StiBorderSides
        None = 0
        Top = 1
        Left = 2
        Right = 4
        Bottom = 8
    End Enum

    Public Enum StiPenStyle
        Solid = 0
    End Enum

    Public Enum StiCapStyle
        None = 0
    End Enum

    Public Enum StiTextHorAlignment
        Center = 1
    End Enum

    Public Enum StiVertAlignment
        Center = 1
    End Enum

    Public MustInherit Class StiBrush
    End Class

    Public Class StiSolidBrush
        Inherits StiBrush

        Public Sub New(ByVal color As Global.System.Windows.Media.Color)
        End Sub
    End Class

    Public Class StiEmptyBrush
        Inherits StiBrush
    End Class

    Public Class StiGradientBrush
        Inherits StiBrush

        Public Sub New(ByVal startColor As Global.System.Windows.Media.Color, ByVal endColor As Global.System.Windows.Media.Color, ByVal angle As Double)
        End Sub
    End Class

    Public Class StiBorder
        Public Sub New(ByVal side As StiBorderSides, ByVal color As Global.System.Windows.Media.Color, ByVal size As Double, ByVal style As StiPenStyle,
                       ByVal dropShadow As Boolean, ByVal shadowSize As Double, ByVal shadowBrush As StiBrush, ByVal topmost As Boolean)
        End Sub
    End Class

    Public Class StiTextOptions
        Public Sub New(ByVal rightToLeft As Boolean, ByVal lineLimit As Boolean, ByVal wordWrap As Boolean, ByVal angle As Single,
                       ByVal hotkeyPrefix As Global.System.Drawing.Text.HotkeyPrefix, ByVal trimming As Global.System.Drawing.StringTrimming)
        End Sub
    End Class

    Public Class StiCap
        Public Sub New(ByVal width As Integer, ByVal style As StiCapStyle, ByVal height As Integer, ByVal fill As Boolean, ByVal color As Global.System.Windows.Media.Color)
        End Sub
    End Class
End Namespace
