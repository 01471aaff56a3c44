' Stand-in for the Silverlight runtime: System.Windows.Controls runtime controls (content, panels, text,
' buttons, selectors) and ChildWindow. State and events only; nothing is drawn.
Imports System.Collections.ObjectModel
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media

Namespace System.Windows.Controls

    Public Class Control
        Inherits FrameworkElement

        ''' <summary>
        ''' IsEnabled is a plain flag here, so disabling a container does not make its children
        ''' report false and no IsEnabledChanged is raised, unlike Silverlight, which derives a
        ''' control's IsEnabled from its parents as well.
        ''' </summary>
        Public Property IsEnabled As Boolean = True
        Public Property Background As Brush
        Public Property Foreground As Brush
        Public Property BorderBrush As Brush
        Public Property BorderThickness As Thickness
        Public Property FontSize As Double = 11
        Public Property FontWeight As FontWeight = FontWeights.Normal
        Public Property FontFamily As FontFamily

        Public Function Focus() As Boolean
            ' Focus here only reports whether the control is enabled and visible; unlike
            ' Silverlight, it moves no keyboard focus and raises no GotFocus.
            If Not IsEnabled OrElse Visibility <> Visibility.Visible Then Return False
            Return True
        End Function
    End Class

    Public Class ContentControl
        Inherits Control
        Private _content As Object

        Public Property Content As Object
            Get
                Return _content
            End Get
            Set(ByVal value As Object)
                If _content Is value Then Return
                Release(_content)
                _content = value
                Adopt(value)
            End Set
        End Property

        Public Overrides Function ChildElements() As IEnumerable(Of UIElement)
            Dim u As UIElement = TryCast(_content, UIElement)
            If u Is Nothing Then Return Array.Empty(Of UIElement)()
            Return {u}
        End Function
    End Class

    ''' <summary>
    ''' In Silverlight UserControl derives from Control and its Content is typed as UIElement; in
    ''' this stub it is a ContentControl whose Content takes any object.
    ''' </summary>
    Public Class UserControl
        Inherits ContentControl
    End Class

    ''' <summary>Children of a panel; adding sets the parent and raises Loaded if the panel is shown.</summary>
    Public Class UIElementCollection
        Inherits Collection(Of UIElement)
        Private ReadOnly owner As UIElement
        Friend Sub New(ByVal owner As UIElement)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UIElement)
            MyBase.InsertItem(index, item)
            owner.Adopt(item)
        End Sub
        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As UIElement)
            owner.Release(Me(index))
            MyBase.SetItem(index, item)
            owner.Adopt(item)
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim old As UIElement = Me(index)
            MyBase.RemoveItem(index)
            owner.Release(old)
        End Sub
        Protected Overrides Sub ClearItems()
            Dim olds As List(Of UIElement) = Me.ToList()
            MyBase.ClearItems()
            For Each o As UIElement In olds
                owner.Release(o)
            Next
        End Sub
    End Class

    Public Class Panel
        Inherits FrameworkElement
        Public Property Background As Brush
        Public ReadOnly Property Children As UIElementCollection
        Public Sub New()
            Children = New UIElementCollection(Me)
        End Sub
        Public Overrides Function ChildElements() As IEnumerable(Of UIElement)
            Return Children
        End Function
    End Class

    Public Class RowDefinition
        Inherits DependencyObject
        Public Property Height As New GridLength(1, GridUnitType.Star)
    End Class

    Public Class ColumnDefinition
        Inherits DependencyObject
        Public Property Width As New GridLength(1, GridUnitType.Star)
    End Class

    Public Class Grid
        Inherits Panel
        Public Shared ReadOnly RowProperty As DependencyProperty = DependencyProperty.RegisterAttached("Row", GetType(Integer), GetType(Grid), New PropertyMetadata(0))
        Public Shared ReadOnly ColumnProperty As DependencyProperty = DependencyProperty.RegisterAttached("Column", GetType(Integer), GetType(Grid), New PropertyMetadata(0))
        Public Shared ReadOnly RowSpanProperty As DependencyProperty = DependencyProperty.RegisterAttached("RowSpan", GetType(Integer), GetType(Grid), New PropertyMetadata(1))
        Public Shared ReadOnly ColumnSpanProperty As DependencyProperty = DependencyProperty.RegisterAttached("ColumnSpan", GetType(Integer), GetType(Grid), New PropertyMetadata(1))
        Public ReadOnly Property RowDefinitions As New List(Of RowDefinition)
        Public ReadOnly Property ColumnDefinitions As New List(Of ColumnDefinition)
    End Class

    Public Enum Orientation
        Vertical
        Horizontal
    End Enum

    Public Class StackPanel
        Inherits Panel
        Public Property Orientation As Orientation
    End Class

    Public Class Border
        Inherits FrameworkElement
        Private _child As UIElement
        Public Property Background As Brush
        Public Property BorderBrush As Brush
        Public Property BorderThickness As Thickness

        Public Property Child As UIElement
            Get
                Return _child
            End Get
            Set(ByVal value As UIElement)
                If _child Is value Then Return
                Release(_child)
                _child = value
                Adopt(value)
            End Set
        End Property

        Public Overrides Function ChildElements() As IEnumerable(Of UIElement)
            If _child Is Nothing Then Return Array.Empty(Of UIElement)()
            Return {_child}
        End Function
    End Class

    Public Class TextBlock
        Inherits FrameworkElement
        Private _text As String = ""
        Public Property Foreground As Brush
        Public Property FontSize As Double = 11
        Public Property FontWeight As FontWeight = FontWeights.Normal
        Public Property FontFamily As FontFamily
        Public Property TextAlignment As TextAlignment = TextAlignment.Left
        Public Property TextWrapping As TextWrapping = TextWrapping.NoWrap

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
            End Set
        End Property
    End Class

    Public Class TextChangedEventArgs
        Inherits RoutedEventArgs
    End Class
    Public Delegate Sub TextChangedEventHandler(ByVal sender As Object, ByVal e As TextChangedEventArgs)

    Public Class TextBox
        Inherits Control
        Private _text As String = ""
        Public Property TextWrapping As TextWrapping = TextWrapping.NoWrap
        Public Property TextAlignment As TextAlignment = TextAlignment.Left
        Public Event TextChanged As TextChangedEventHandler

        ''' <summary>Never Nothing; TextChanged is raised only when the text actually changes.</summary>
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If value = _text Then Return
                _text = value
                RaiseEvent TextChanged(Me, New TextChangedEventArgs With {.OriginalSource = Me})
            End Set
        End Property

    End Class

    Public Class PasswordBox
        Inherits Control
        Private _password As String = ""
        ''' <summary>
        ''' This stub has no PasswordChanged event, so setting Password notifies no handler, unlike
        ''' Silverlight's PasswordBox.
        ''' </summary>
        Public Property Password As String
            Get
                Return _password
            End Get
            Set(ByVal value As String)
                _password = If(value, "")
            End Set
        End Property
    End Class

    Public Class Image
        Inherits FrameworkElement
        Public Property Source As ImageSource
        Public Property Stretch As Stretch = Stretch.Uniform
    End Class

    Public Class ScrollViewer
        Inherits ContentControl
    End Class

    Public NotInheritable Class ToolTipService
        Public Shared ReadOnly ToolTipProperty As DependencyProperty = DependencyProperty.RegisterAttached("ToolTip", GetType(Object), GetType(ToolTipService), New PropertyMetadata(Nothing))
    End Class

    Public Class Button
        Inherits ButtonBase
    End Class

    Public Class RadioButton
        Inherits ToggleButton
        Public Property GroupName As String

        ''' <summary>Checking one unchecks the others of its group (same GroupName under the same root, else same parent).</summary>
        Protected Overrides Sub OnChecked()
            For Each r As RadioButton In GroupMates()
                r.IsChecked = False
            Next
            MyBase.OnChecked()
        End Sub

        Private Function GroupMates() As List(Of RadioButton)
            Dim found As New List(Of RadioButton)
            Dim scope As UIElement
            If String.IsNullOrEmpty(GroupName) Then
                scope = ParentElement
                If scope Is Nothing Then Return found
                For Each c As UIElement In scope.ChildElements()
                    Dim r As RadioButton = TryCast(c, RadioButton)
                    If r IsNot Nothing AndAlso r IsNot Me AndAlso String.IsNullOrEmpty(r.GroupName) Then found.Add(r)
                Next
                Return found
            End If
            scope = Me
            While scope.ParentElement IsNot Nothing
                scope = scope.ParentElement
            End While
            Collect(scope, found)
            Return found
        End Function

        Private Sub Collect(ByVal e As UIElement, ByVal found As List(Of RadioButton))
            Dim r As RadioButton = TryCast(e, RadioButton)
            If r IsNot Nothing AndAlso r IsNot Me AndAlso r.GroupName = GroupName Then found.Add(r)
            For Each c As UIElement In e.ChildElements()
                If c IsNot Nothing Then Collect(c, found)
            Next
        End Sub

        Protected Overrides Sub OnToggle()
            IsChecked = True
        End Sub
    End Class

    Public Class CheckBox
        Inherits ToggleButton
    End Class

    Public Class SelectionChangedEventArgs
        Inherits RoutedEventArgs
        Public ReadOnly Property RemovedItems As IList
        Public ReadOnly Property AddedItems As IList
        Public Sub New(ByVal removedItems As IList, ByVal addedItems As IList)
            Me.RemovedItems = removedItems
            Me.AddedItems = addedItems
        End Sub
    End Class
    Public Delegate Sub SelectionChangedEventHandler(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)

    ''' <summary>Items of an ItemsControl; element items join the tree, and the owner follows removals.</summary>
    Public Class ItemCollection
        Inherits Collection(Of Object)
        Private ReadOnly owner As ItemsControl
        Friend Sub New(ByVal owner As ItemsControl)
            Me.owner = owner
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Object)
            MyBase.InsertItem(index, item)
            owner.Adopt(item)
            owner.OnItemInserted(index)
        End Sub
        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As Object)
            owner.Release(Me(index))
            MyBase.SetItem(index, item)
            owner.Adopt(item)
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim old As Object = Me(index)
            MyBase.RemoveItem(index)
            owner.Release(old)
            owner.OnItemRemoved(index)
        End Sub
        Protected Overrides Sub ClearItems()
            Dim olds As List(Of Object) = Me.ToList()
            MyBase.ClearItems()
            For Each o As Object In olds
                owner.Release(o)
            Next
            owner.OnItemsCleared()
        End Sub
    End Class

    Public Class ItemsControl
        Inherits Control
        Public ReadOnly Property Items As ItemCollection
        Public Property DisplayMemberPath As String
        Private _itemsSource As IEnumerable

        Public Sub New()
            Items = New ItemCollection(Me)
        End Sub

        ''' <summary>Setting ItemsSource fills Items with the source's items.</summary>
        Public Property ItemsSource As IEnumerable
            Get
                Return _itemsSource
            End Get
            Set(ByVal value As IEnumerable)
                ' The source's items are copied into Items once, so later changes to an observable
                ' source are not followed and Items can still be edited directly; Silverlight
                ' tracks sources that raise collection-change notifications and throws when Items
                ' is changed while ItemsSource is set.
                _itemsSource = value
                Items.Clear()
                If value IsNot Nothing Then
                    For Each o As Object In value
                        Items.Add(o)
                    Next
                End If
                OnItemsSourceChanged()
            End Set
        End Property

        Protected Overridable Sub OnItemsSourceChanged()
        End Sub
        Friend Overridable Sub OnItemInserted(ByVal index As Integer)
        End Sub
        Friend Overridable Sub OnItemRemoved(ByVal index As Integer)
        End Sub
        Friend Overridable Sub OnItemsCleared()
        End Sub

        Public Overrides Function ChildElements() As IEnumerable(Of UIElement)
            Return Items.OfType(Of UIElement)().ToList()
        End Function

        ''' <summary>The text shown for an item: a content control's content, else DisplayMemberPath, else ToString.</summary>
        Public Function ItemText(ByVal item As Object) As String
            If item Is Nothing Then Return ""
            Dim cc As ContentControl = TryCast(item, ContentControl)
            If cc IsNot Nothing Then Return If(cc.Content Is Nothing, "", cc.Content.ToString())
            If Not String.IsNullOrEmpty(DisplayMemberPath) Then
                Dim p As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(item).Find(DisplayMemberPath, True)
                If p IsNot Nothing Then Return Convert.ToString(p.GetValue(item))
            End If
            Return item.ToString()
        End Function
    End Class

    Public Class ComboBoxItem
        Inherits ListBoxItem
    End Class

    Public Class ComboBox
        Inherits Selector
        Public Event DropDownClosed As EventHandler

        ''' <summary>Raised by the host after the user picks an item (with a RoutedEventArgs, as handlers expect).</summary>
        Public Sub RaiseDropDownClosed()
            RaiseEvent DropDownClosed(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub
    End Class

    Public Enum SelectionMode
        [Single]
        Multiple
        Extended
    End Enum

    Public Class ListBox
        Inherits Selector
        Public Property SelectionMode As SelectionMode
    End Class

    Public Class ListBoxItem
        Inherits ContentControl
        ''' <summary>
        ''' Setting IsSelected here changes only this flag and leaves the owning selector's
        ''' SelectedIndex as it was, unlike Silverlight, where selecting a ListBoxItem selects it in
        ''' its list.
        ''' </summary>
        Public Property IsSelected As Boolean
    End Class

    ''' <summary>
    ''' An open ChildWindow (or FloatableWindow) is a shown tree root. Show raises Loaded through the window's tree
    ''' (each time it opens), then writes "[window] Title"; Close and
    ''' a changed DialogResult close it (Closing may cancel, then Closed). OpenWindows lists the open ones, topmost last.
    ''' </summary>
    Public Class ChildWindow
        Inherits ContentControl
        Public Shared ReadOnly OpenWindows As New List(Of UIElement)
        Private _dialogResult As Boolean?

        Public Property Title As Object

        Public Event Closing As EventHandler(Of ComponentModel.CancelEventArgs)
        Public Event Closed As EventHandler

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return OpenWindows.Contains(Me)
            End Get
        End Property

        Public Property DialogResult As Boolean?
            Get
                Return _dialogResult
            End Get
            Set(ByVal value As Boolean?)
                If Nullable.Equals(_dialogResult, value) Then Return
                _dialogResult = value
                Close()
            End Set
        End Property

        Public Sub Show()
            _dialogResult = Nothing
            If OpenWindows.Contains(Me) Then
                OpenWindows.Remove(Me)
                OpenWindows.Add(Me)
            Else
                OpenWindows.Add(Me)
                RaiseLoadedTree()
            End If
            Console.WriteLine("[window] " & If(Title Is Nothing, "", Title.ToString()))
        End Sub

        Public Sub Close()
            If Not OpenWindows.Contains(Me) Then Return
            Dim e As New ComponentModel.CancelEventArgs
            RaiseEvent Closing(Me, e)
            If e.Cancel Then
                _dialogResult = Nothing
                Return
            End If
            OpenWindows.Remove(Me)
            ResetLoadedTree()
            Console.WriteLine("[closed] " & If(Title Is Nothing, "", Title.ToString()))
            RaiseEvent Closed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Template content kept by the XAML loader; LoadContentFor builds a new copy.</summary>
    Public Class DataTemplate
        Inherits DependencyObject
        Friend Factory As Func(Of Object, UIElement)
        ''' <summary>Builds the content with its {Binding} values read from item.</summary>
        Public Function LoadContentFor(ByVal item As Object) As UIElement
            If Factory Is Nothing Then Return Nothing
            Return Factory(item)
        End Function
    End Class

End Namespace

Namespace System.Windows.Controls.Primitives

    Public Class ButtonBase
        Inherits ContentControl
        Public Event Click As RoutedEventHandler

        ''' <summary>What a user's click does: the toggle (for toggle buttons), then Click.</summary>
        Public Sub PerformClick()
            OnToggle()
            RaiseEvent Click(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub

        Protected Overridable Sub OnToggle()
        End Sub
    End Class

    ''' <summary>Setting IsChecked raises Checked/Unchecked (not Click) when the value changes.</summary>
    Public Class ToggleButton
        Inherits ButtonBase
        Private _checked As Boolean? = False
        Public Event Checked As RoutedEventHandler
        Public Event Unchecked As RoutedEventHandler

        Public Property IsChecked As Boolean?
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean?)
                If Nullable.Equals(_checked, value) Then Return
                _checked = value
                ' Setting IsChecked to Nothing raises no event here, where Silverlight raises
                ' Indeterminate; the stub also has no IsThreeState, so a click only alternates
                ' between true and false.
                If value.HasValue AndAlso value.Value Then
                    OnChecked()
                ElseIf value.HasValue Then
                    RaiseEvent Unchecked(Me, New RoutedEventArgs With {.OriginalSource = Me})
                End If
            End Set
        End Property

        Protected Overridable Sub OnChecked()
            RaiseEvent Checked(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub

        Protected Overrides Sub OnToggle()
            IsChecked = Not (IsChecked = True)
        End Sub
    End Class

    ''' <summary>Selection: setting SelectedIndex/SelectedItem raises SelectionChanged at once when it changes.</summary>
    Public Class Selector
        Inherits ItemsControl
        Private _index As Integer = -1
        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Property SelectedIndex As Integer
            Get
                Return _index
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= Items.Count Then value = -1
                If value = _index Then Return
                Dim old As Object = SelectedItem
                _index = value
                OnSelectionChanged(old)
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                If _index < 0 OrElse _index >= Items.Count Then Return Nothing
                Return Items(_index)
            End Get
            Set(ByVal value As Object)
                Dim i As Integer = -1
                For k As Integer = 0 To Items.Count - 1
                    If Object.Equals(Items(k), value) Then
                        i = k
                        Exit For
                    End If
                Next
                SelectedIndex = i
            End Set
        End Property

        Protected Overridable Sub OnSelectionChanged(ByVal oldItem As Object)
            Dim removed As New List(Of Object)
            If oldItem IsNot Nothing Then removed.Add(oldItem)
            Dim added As New List(Of Object)
            If SelectedItem IsNot Nothing Then added.Add(SelectedItem)
            For i As Integer = 0 To Items.Count - 1
                Dim li As ListBoxItem = TryCast(Items(i), ListBoxItem)
                If li IsNot Nothing Then li.IsSelected = (i = _index)
            Next
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(removed, added) With {.OriginalSource = Me})
        End Sub

        Friend Overrides Sub OnItemInserted(ByVal index As Integer)
            If _index >= index AndAlso _index >= 0 AndAlso index < Items.Count - 1 Then _index += 1
        End Sub

        Friend Overrides Sub OnItemRemoved(ByVal index As Integer)
            If index = _index Then
                _index = -1
                OnSelectionChanged(Nothing)
            ElseIf index < _index Then
                _index -= 1
            End If
        End Sub

        Friend Overrides Sub OnItemsCleared()
            If _index <> -1 Then
                _index = -1
                OnSelectionChanged(Nothing)
            End If
        End Sub
    End Class

    Public Class Popup
        Inherits FrameworkElement
        Private _child As UIElement
        ''' <summary>
        ''' IsOpen is a plain flag in this stub: opening or closing raises no Opened or Closed
        ''' event, unlike Silverlight's Popup.
        ''' </summary>
        Public Property IsOpen As Boolean
        Public Property Child As UIElement
            Get
                Return _child
            End Get
            Set(ByVal value As UIElement)
                If _child Is value Then Return
                Release(_child)
                _child = value
                Adopt(value)
            End Set
        End Property
        Public Overrides Function ChildElements() As IEnumerable(Of UIElement)
            If _child Is Nothing Then Return Array.Empty(Of UIElement)()
            Return {_child}
        End Function
    End Class

End Namespace
