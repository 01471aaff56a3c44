' A user control that shows an image from a URI string and acts as a button. When CanChecked is
' true, each click toggles a one-unit border on BdMark as a checked mark, and MyClick is then
' raised on every click. The checked state lives only in that border thickness, not in a field.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media
Imports System.Windows.Media.Animation

Partial Public Class ChartImageCL
    Inherits UserControl

    Public Shared MyImageSource_ As DependencyProperty
    Public Shared CanCeck As DependencyProperty

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Property MyImageSource As String
        Get
            Return GetValue(MyImageSource_)
        End Get
        Set(ByVal value As String)
            Me.SetValue(MyImageSource_, value)
        End Set
    End Property

    Public Property CanChecked As Boolean
        Get
            Return GetValue(CanCeck)
        End Get
        Set(ByVal value As Boolean)
            Me.SetValue(CanCeck, value)
        End Set
    End Property

    Shared Sub New()
        ' The default string is never loaded as an image, because the callback runs only when the
        ' value changes from it.
        MyImageSource_ = DependencyProperty.Register("MyImageSource", GetType(String), GetType(ChartImageCL), New PropertyMetadata("默认属性值", New PropertyChangedCallback(AddressOf OnTextPropertyChanged)))
        CanCeck = DependencyProperty.Register("CanChecked", GetType(Boolean), GetType(ChartImageCL), New PropertyMetadata(False))
    End Sub

    Public Property IsChecked As Boolean
        Get
            ' Only the bottom edge is tested, so any thickness other than 1 reads as unchecked.
            If BdMark.BorderThickness.Bottom = 1 Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                BdMark.BorderThickness = New Thickness(1)
            Else
                BdMark.BorderThickness = New Thickness(0)
            End If
        End Set
    End Property

    Private Shared Sub OnTextPropertyChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' Forwards the shared callback to the instance whose property changed.
        TryCast(d, ChartImageCL).OnTextPropertyChanged(e)
    End Sub

    Private Sub OnTextPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
        ' Nothing clears the image. Otherwise the text must parse as a relative or absolute URI,
        ' or the Uri constructor throws.
        MyChartImage.Source = If(e.NewValue Is Nothing, Nothing, New System.Windows.Media.Imaging.BitmapImage(New Uri(CStr(e.NewValue), UriKind.RelativeOrAbsolute)))
    End Sub

    Private Sub BtnTool_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles BtnTool.Click
        ' Clicks on a control that cannot be checked leave the border untouched but still raise
        ' MyClick below.
        If CanChecked Then
            If IsChecked Then
                IsChecked = False
            Else
                IsChecked = True
            End If
        End If
        RaiseEvent MyClick()
    End Sub

    Public Event MyClick As MyClickEventHandler

    Public Delegate Sub MyClickEventHandler()

End Class
