' Stand-in for the Silverlight runtime: System.Windows core types (dependency properties, element tree,
' Loaded, application, message box). No rendering; the element tree only keeps state and raises events.
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading

Namespace System.Windows

    Public Delegate Sub PropertyChangedCallback(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
    Public Delegate Sub RoutedEventHandler(ByVal sender As Object, ByVal e As RoutedEventArgs)

    Public Class PropertyMetadata
        Public ReadOnly Property DefaultValue As Object
        Public ReadOnly Property PropertyChangedCallback As PropertyChangedCallback
        Public Sub New(ByVal defaultValue As Object)
            Me.DefaultValue = defaultValue
        End Sub
        Public Sub New(ByVal defaultValue As Object, ByVal propertyChangedCallback As PropertyChangedCallback)
            Me.DefaultValue = defaultValue
            Me.PropertyChangedCallback = propertyChangedCallback
        End Sub
    End Class

    Public Class DependencyProperty
        Public ReadOnly Property PropertyType As Type
        Public ReadOnly Property Metadata As PropertyMetadata

        ''' <summary>
        ''' The name and owner type are discarded, so values are told apart only by this instance,
        ''' whereas Silverlight registers the property under that name for the owner type.
        ''' </summary>
        Private Sub New(ByVal name As String, ByVal propertyType As Type, ByVal ownerType As Type, ByVal metadata As PropertyMetadata)
            Me.PropertyType = propertyType
            Me.Metadata = If(metadata, New PropertyMetadata(Nothing))
        End Sub

        Public Shared Function Register(ByVal name As String, ByVal propertyType As Type, ByVal ownerType As Type, ByVal typeMetadata As PropertyMetadata) As DependencyProperty
            Return New DependencyProperty(name, propertyType, ownerType, typeMetadata)
        End Function

        Public Shared Function RegisterAttached(ByVal name As String, ByVal propertyType As Type, ByVal ownerType As Type, ByVal defaultMetadata As PropertyMetadata) As DependencyProperty
            Return New DependencyProperty(name, propertyType, ownerType, defaultMetadata)
        End Function

        ''' <summary>The default: the metadata's, else the type's default (0, False, Nothing).</summary>
        Friend Function DefaultOf() As Object
            If Metadata.DefaultValue IsNot Nothing Then Return Metadata.DefaultValue
            If PropertyType IsNot Nothing AndAlso PropertyType.IsValueType AndAlso Nullable.GetUnderlyingType(PropertyType) Is Nothing Then
                Return Activator.CreateInstance(PropertyType)
            End If
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Only NewValue is carried, whereas Silverlight's version also gives OldValue and Property.
    ''' </summary>
    Public Class DependencyPropertyChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property NewValue As Object
        Public Sub New(ByVal newValue As Object)
            Me.NewValue = newValue
        End Sub
    End Class

    ''' <summary>Holds dependency property values; callbacks run only when the value changes.</summary>
    Public Class DependencyObject
        Private ReadOnly values As New Dictionary(Of DependencyProperty, Object)

        Public ReadOnly Property Dispatcher As Dispatcher
            Get
                Return Dispatcher.Main
            End Get
        End Property

        Public Function GetValue(ByVal dp As DependencyProperty) As Object
            Dim v As Object = Nothing
            If values.TryGetValue(dp, v) Then Return v
            Return dp.DefaultOf()
        End Function

        Public Sub SetValue(ByVal dp As DependencyProperty, ByVal value As Object)
            Dim old As Object = GetValue(dp)
            values(dp) = value
            If Not Object.Equals(old, value) AndAlso dp.Metadata.PropertyChangedCallback IsNot Nothing Then
                dp.Metadata.PropertyChangedCallback.Invoke(Me, New DependencyPropertyChangedEventArgs(value))
            End If
        End Sub

    End Class

    Public Class RoutedEventArgs
        Inherits EventArgs
        Public Property OriginalSource As Object
    End Class

    Public Class StartupEventArgs
        Inherits EventArgs
    End Class

    Public Class ApplicationUnhandledExceptionEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
        Public Property ExceptionObject As Exception
        Public Sub New(ByVal ex As Exception)
            ExceptionObject = ex
        End Sub
    End Class

    Public Enum Visibility
        Visible
        Collapsed
    End Enum
    Public Enum HorizontalAlignment
        Left
        Center
        Right
        Stretch
    End Enum
    Public Enum VerticalAlignment
        Top
        Center
        Bottom
        Stretch
    End Enum
    Public Enum TextAlignment
        Center
        Left
        Right
    End Enum
    Public Enum TextWrapping
        Wrap = 1
        NoWrap = 2
    End Enum
    Public Enum GridUnitType
        Auto
        Pixel
        Star
    End Enum
    Public Enum MessageBoxButton
        OK = 0
        OKCancel = 1
    End Enum
    Public Enum MessageBoxResult
        None = 0
        OK = 1
        Cancel = 2
        Yes = 6
        No = 7
    End Enum

    Public Structure Point
        Public Property X As Double
        Public Property Y As Double
        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub
        Public Overrides Function ToString() As String
            Return X.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Y.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Structure

    Public Structure Size
        Public Property Width As Double
        Public Property Height As Double
        Public Sub New(ByVal width As Double, ByVal height As Double)
            Me.Width = width
            Me.Height = height
        End Sub
    End Structure

    Public Structure Thickness
        Public Property Left As Double
        Public Property Top As Double
        Public Property Right As Double
        Public Property Bottom As Double
        Public Sub New(ByVal uniformLength As Double)
            Me.New(uniformLength, uniformLength, uniformLength, uniformLength)
        End Sub
        Public Sub New(ByVal left As Double, ByVal top As Double, ByVal right As Double, ByVal bottom As Double)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub
    End Structure

    ''' <summary>Callers only ever hand on the default value, so there is nothing to hold.</summary>
    Public Class Duration
    End Class

    Public Structure GridLength
        Public ReadOnly Property Value As Double
        Public ReadOnly Property GridUnitType As GridUnitType
        Public Sub New(ByVal pixels As Double)
            Me.New(pixels, GridUnitType.Pixel)
        End Sub
        Public Sub New(ByVal value As Double, ByVal type As GridUnitType)
            Me.Value = value
            Me.GridUnitType = type
        End Sub
        Public Shared ReadOnly Property Auto As GridLength
            Get
                Return New GridLength(1, GridUnitType.Auto)
            End Get
        End Property
    End Structure

    Public Structure FontWeight
        Public ReadOnly Property Weight As Integer
        Friend Sub New(ByVal w As Integer)
            Weight = w
        End Sub
        Public Overrides Function ToString() As String
            Select Case Weight
                Case 700 : Return "Bold"
                Case 400 : Return "Normal"
                Case Else : Return Weight.ToString()
            End Select
        End Function
    End Structure

    Public NotInheritable Class FontWeights
        Public Shared ReadOnly Property Normal As New FontWeight(400)
        Public Shared ReadOnly Property Bold As New FontWeight(700)
    End Class

    ''' <summary>Resources keyed by x:Key or x:Name.</summary>
    Public Class ResourceDictionary
        Inherits Dictionary(Of Object, Object)
        ''' <summary>
        ''' A key that is already present is overwritten, where Silverlight's ResourceDictionary.Add
        ''' throws an ArgumentException for a duplicate key.
        ''' </summary>
        Public Overloads Sub Add(ByVal key As Object, ByVal value As Object)
            MyBase.Item(key) = value
        End Sub
    End Class

    Public Class SetterBase
        Inherits DependencyObject
    End Class

    Public Class Setter
        Inherits SetterBase
        Public Property [Property] As Object
        Public Property Value As Object
    End Class

    Public Class Style
        Inherits DependencyObject
        Public Property TargetType As Type
        Public ReadOnly Property Setters As New List(Of SetterBase)
        Public Sub New()
        End Sub
        Public Sub New(ByVal targetType As Type)
            Me.TargetType = targetType
        End Sub
    End Class

    ''' <summary>
    ''' Base of every visual element. Tree membership: Parent is set by the containers; an element is shown
    ''' when its root is the RootVisual or an open window, and Loaded is raised the first time that happens.
    ''' </summary>
    Public Class UIElement
        Inherits DependencyObject

        Public Property Visibility As System.Windows.Visibility
        Public Property RenderTransform As Transform
        Public Property RenderTransformOrigin As Point

        Public Event MouseLeftButtonDown As Input.MouseButtonEventHandler
        ''' <summary>
        ''' Nothing in this stub raises KeyDown, so its handlers never run, unlike Silverlight,
        ''' which raises it on key presses.
        ''' </summary>
        Public Event KeyDown As Input.KeyEventHandler

        ''' <summary>The containing element (set by panels, content and item collections), or Nothing.</summary>
        Public Property ParentElement As UIElement

        ''' <summary>The element's child elements in the tree (content, children, items, templates).</summary>
        Public Overridable Function ChildElements() As IEnumerable(Of UIElement)
            Return Array.Empty(Of UIElement)()
        End Function

        Public Sub RaiseMouseLeftButtonDown()
            RaiseEvent MouseLeftButtonDown(Me, New Input.MouseButtonEventArgs With {.OriginalSource = Me})
        End Sub

        ''' <summary>True when the root of this element is the RootVisual or an open window.</summary>
        Public ReadOnly Property IsShown As Boolean
            Get
                Dim e As UIElement = Me
                While e.ParentElement IsNot Nothing
                    e = e.ParentElement
                End While
                If Application.Current IsNot Nothing AndAlso e Is Application.Current.RootVisual Then Return True
                Return ChildWindow.OpenWindows.Contains(e)
            End Get
        End Property

        ''' <summary>Called by containers when a child joins: sets its parent and raises Loaded if the tree is shown.</summary>
        Friend Sub Adopt(ByVal child As Object)
            Dim u As UIElement = TryCast(child, UIElement)
            If u Is Nothing Then Return
            u.ParentElement = Me
            ' Loaded runs synchronously inside the call that adds the child, so its handlers
            ' finish before the adding code goes on, whereas the Silverlight runtime raises Loaded
            ' later, once the element is part of the live tree.
            If IsShown Then u.RaiseLoadedTree()
        End Sub

        Friend Sub Release(ByVal child As Object)
            Dim u As UIElement = TryCast(child, UIElement)
            If u Is Nothing OrElse u.ParentElement IsNot Me Then Return
            u.ParentElement = Nothing
            u.ResetLoadedTree()
        End Sub

        Friend Loaded_ As Boolean

        ''' <summary>Raises Loaded on this element and then its descendants that have not had it yet.</summary>
        Friend Sub RaiseLoadedTree()
            If Not Loaded_ Then
                Loaded_ = True
                Dim fe As FrameworkElement = TryCast(Me, FrameworkElement)
                If fe IsNot Nothing Then fe.OnLoaded()
            End If
            For Each c As UIElement In ChildElements().ToList()
                If c IsNot Nothing Then
                    c.ParentElement = Me
                    c.RaiseLoadedTree()
                End If
            Next
        End Sub

        ''' <summary>Marks the subtree as left, so it gets Loaded again when it next joins a shown tree.</summary>
        Friend Sub ResetLoadedTree()
            Loaded_ = False
            For Each c As UIElement In ChildElements()
                If c IsNot Nothing Then c.ResetLoadedTree()
            Next
        End Sub
    End Class

    Public Class FrameworkElement
        Inherits UIElement

        Public Property Width As Double = Double.NaN
        Public Property Height As Double = Double.NaN
        Public Property Margin As Thickness
        Public Property HorizontalAlignment As HorizontalAlignment = HorizontalAlignment.Stretch
        Public Property VerticalAlignment As VerticalAlignment = VerticalAlignment.Stretch
        Public Property Tag As Object
        Public Property Cursor As Input.Cursor
        Public Property Name As String = ""
        Public Property Style As Style
        Public Property Resources As New ResourceDictionary

        ''' <summary>Names registered by the XAML loader when this element is the root of a loaded file.</summary>
        Friend NameScope As Dictionary(Of String, Object)

        Public Event Loaded As RoutedEventHandler

        Public ReadOnly Property Parent As DependencyObject
            Get
                Return ParentElement
            End Get
        End Property

        Public ReadOnly Property ActualWidth As Double
            Get
                Return Actual(True)
            End Get
        End Property
        Public ReadOnly Property ActualHeight As Double
            Get
                Return Actual(False)
            End Get
        End Property

        ''' <summary>No layout: the set size, else the parent's, else the plug-in's for the root visual.</summary>
        Private Function Actual(ByVal horizontal As Boolean) As Double
            Dim v As Double = If(horizontal, Width, Height)
            If Not Double.IsNaN(v) Then Return v
            Dim p As FrameworkElement = TryCast(ParentElement, FrameworkElement)
            If p IsNot Nothing Then Return If(horizontal, p.ActualWidth, p.ActualHeight)
            If Application.Current IsNot Nothing AndAlso Application.Current.RootVisual Is Me Then
                Return If(horizontal, Application.Current.Host.Content.ActualWidth, Application.Current.Host.Content.ActualHeight)
            End If
            Return 0
        End Function

        Friend Sub OnLoaded()
            RaiseEvent Loaded(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub

        ''' <summary>Looks the name up in this element's name scope, then in the scopes of its ancestors.</summary>
        Public Function FindName(ByVal name As String) As Object
            Dim e As UIElement = Me
            While e IsNot Nothing
                Dim fe As FrameworkElement = TryCast(e, FrameworkElement)
                If fe IsNot Nothing AndAlso fe.NameScope IsNot Nothing AndAlso fe.NameScope.ContainsKey(name) Then Return fe.NameScope(name)
                e = e.ParentElement
            End While
            Return Nothing
        End Function

        ''' <summary>The names this element's XAML registered (empty when it has none).</summary>
        Public Function NamedElements() As IEnumerable(Of KeyValuePair(Of String, Object))
            If NameScope Is Nothing Then Return Array.Empty(Of KeyValuePair(Of String, Object))()
            Return NameScope.ToList()
        End Function

        Public Function ApplyTemplate() As Boolean
            ' Always True and builds nothing, unlike Silverlight, which returns True only when the
            ' call created the template's visual tree.
            Return True
        End Function
    End Class

    Public Class Application
        Private Shared _current As Application
        Private Shared ReadOnly _host As New Interop.SilverlightHost

        Public Sub New()
            _current = Me
        End Sub

        Public Shared ReadOnly Property Current As Application
            Get
                Return _current
            End Get
        End Property

        Public ReadOnly Property Host As Interop.SilverlightHost
            Get
                Return _host
            End Get
        End Property

        Public ReadOnly Property IsRunningOutOfBrowser As Boolean
            Get
                ' Always False, unlike Silverlight, which reports True when the application runs
                ' outside the browser.
                Return False
            End Get
        End Property

        Public Property Resources As New ResourceDictionary

        Private _root As UIElement
        ''' <summary>Setting the root visual shows it: Loaded is raised through its tree.</summary>
        Public Property RootVisual As UIElement
            Get
                Return _root
            End Get
            Set(ByVal value As UIElement)
                If _root IsNot Nothing Then Return
                _root = value
                If value IsNot Nothing Then value.RaiseLoadedTree()
            End Set
        End Property

        Public Event Startup As EventHandler(Of StartupEventArgs)
        Public Event [Exit] As EventHandler
        Public Event UnhandledException As EventHandler(Of ApplicationUnhandledExceptionEventArgs)

        Public Sub RaiseStartup()
            RaiseEvent Startup(Me, New StartupEventArgs)
        End Sub
        Public Sub RaiseExit()
            RaiseEvent Exit(Me, EventArgs.Empty)
        End Sub
        Public Sub RaiseUnhandledException(ByVal ex As Exception)
            RaiseEvent UnhandledException(Me, New ApplicationUnhandledExceptionEventArgs(ex))
        End Sub

        Public Shared Sub LoadComponent(ByVal component As Object, ByVal resourceLocator As Uri)
            Markup.XamlLoader.LoadComponent(component, resourceLocator)
        End Sub
    End Class

    Public Class Deployment
        Inherits DependencyObject
        Public Shared ReadOnly Property Current As New Deployment
    End Class

    ''' <summary>
    ''' MessageBox.Show writes "[message] text" to standard output and records the text in Shown. It answers
    ''' NextResult when a test has set it (used once, then cleared), else OK.
    ''' </summary>
    Public NotInheritable Class MessageBox
        Public Shared NextResult As MessageBoxResult?
        Public Shared ReadOnly Shown As New List(Of String)

        Public Shared Function Show(ByVal messageText As String) As MessageBoxResult
            Return Show(messageText, "", MessageBoxButton.OK)
        End Function

        ''' <summary>
        ''' The caption and button are ignored and no dialog appears, so an OKCancel call answers OK
        ''' unless NextResult was set, whereas Silverlight shows a modal dialog with the caption and
        ''' returns the button the user pressed.
        ''' </summary>
        Public Shared Function Show(ByVal messageText As String, ByVal caption As String, ByVal button As MessageBoxButton) As MessageBoxResult
            SyncLock Shown
                Shown.Add(messageText)
            End SyncLock
            Console.WriteLine("[message] " & messageText)
            Dim r As MessageBoxResult = MessageBoxResult.OK
            If NextResult.HasValue Then
                r = NextResult.Value
                NextResult = Nothing
            End If
            Return r
        End Function
    End Class

End Namespace

Namespace System.Windows.Interop
    Public Class Content
        ''' <summary>
        ''' The plug-in area is fixed at 1024 by 768 unless host code assigns these, where
        ''' Silverlight reports the plug-in's real, read-only size; FrameworkElement.Actual falls
        ''' back to these for a root visual with no set size.
        ''' </summary>
        Public Property ActualWidth As Double = 1024
        Public Property ActualHeight As Double = 768
    End Class

    ''' <summary>The plug-in: Source is set by the host program (default the .xap on localhost).</summary>
    Public Class SilverlightHost
        Public ReadOnly Property Content As New Content
        Public Property Source As Uri = New Uri("http://localhost/ClientBin/LoginEnter.xap")
    End Class
End Namespace
