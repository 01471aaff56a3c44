' Stand-in for the Silverlight SDK and Toolkit controls (DataGrid and columns, TabControl, DatePicker,
' WrapPanel, ContextMenu/MenuItem), FloatableWindow, wmtLibrarys' editable ComboBox, the browser bridge
' (HtmlPage, recorded, no effect), data binding types and text inlines. State and events only.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Windows.Media

Namespace System.Windows.Controls

    Public Class HeaderedContentControl
        Inherits ContentControl
        Public Property Header As Object
    End Class

    Public Class HeaderedItemsControl
        Inherits ItemsControl
        Public Property Header As Object
    End Class

    Public Class TabItem
        Inherits HeaderedContentControl
        Public Property IsSelected As Boolean
    End Class

    ''' <summary>Tabs are its items; the first tab added is selected.</summary>
    Public Class TabControl
        Inherits Selector
        Public Property TabStripPlacement As Object
        Friend Overrides Sub OnItemInserted(ByVal index As Integer)
            MyBase.OnItemInserted(index)
            If SelectedIndex = -1 Then SelectedIndex = 0
        End Sub
        Protected Overrides Sub OnSelectionChanged(ByVal oldItem As Object)
            For i As Integer = 0 To Items.Count - 1
                Dim t As TabItem = TryCast(Items(i), TabItem)
                If t IsNot Nothing Then t.IsSelected = (i = SelectedIndex)
            Next
            MyBase.OnSelectionChanged(oldItem)
        End Sub
    End Class

    Public Enum DatePickerFormat
        [Long]
        [Short]
    End Enum

    Public Class DatePicker
        Inherits Control
        Private _date As Date?
        Public Property SelectedDateFormat As DatePickerFormat = DatePickerFormat.Short

        Public Property SelectedDate As Date?
            Get
                Return _date
            End Get
            Set(ByVal value As Date?)
                _date = value
            End Set
        End Property

        Public Property Text As String
            Get
                If Not _date.HasValue Then Return ""
                Return _date.Value.ToString("yyyy-MM-dd")
            End Get
            Set(ByVal value As String)
                If String.IsNullOrWhiteSpace(value) Then
                    SelectedDate = Nothing
                Else
                    SelectedDate = Date.Parse(value, Globalization.CultureInfo.InvariantCulture)
                End If
            End Set
        End Property
    End Class

    Public Class WrapPanel
        Inherits Panel
        Public Property Orientation As Orientation = Orientation.Horizontal
        Public Property ItemWidth As Double = Double.NaN
        Public Property ItemHeight As Double = Double.NaN
    End Class

    Public Class MenuItem
        Inherits HeaderedItemsControl
        Public Property Icon As Object
        Public Event Click As RoutedEventHandler

        ''' <summary>Adds a sub-item (the chart code calls this on a MenuItem).</summary>
        Public Sub Add(ByVal item As Object)
            Items.Add(item)
        End Sub

        Public Sub PerformClick()
            RaiseEvent Click(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub
    End Class

    Public Class ContextMenu
        Inherits ItemsControl
        Public Property IsOpen As Boolean
        Public Property HorizontalOffset As Double
        Public Property VerticalOffset As Double
    End Class

    Public NotInheritable Class ContextMenuService
        Public Shared ReadOnly ContextMenuProperty As DependencyProperty = DependencyProperty.RegisterAttached("ContextMenu", GetType(ContextMenu), GetType(ContextMenuService), New PropertyMetadata(Nothing))
        Public Shared Sub SetContextMenu(ByVal element As DependencyObject, ByVal value As ContextMenu)
            element.SetValue(ContextMenuProperty, value)
        End Sub
        Public Shared Function GetContextMenu(ByVal element As DependencyObject) As ContextMenu
            Return CType(element.GetValue(ContextMenuProperty), ContextMenu)
        End Function
    End Class

    ''' <summary>A ChildWindow that floats over ParentLayoutRoot (no modality; nothing else differs here).</summary>
    Public Class FloatableWindow
        Inherits ChildWindow
        Public Property ParentLayoutRoot As Panel
        Public Property ResizeMode As Object
        Public Sub ShowDialog()
            Show()
        End Sub
    End Class

    ' ---------------- DataGrid ----------------

    Public Class DataGridColumn
        Inherits DependencyObject
        Public Property Header As Object
        Public Property Width As Object
        Public Property IsReadOnly As Boolean
        Public Property CanUserSort As Boolean = True
        Public Property CanUserResize As Boolean = True
        Public Property SortMemberPath As String
        Public Property Visibility As Visibility
        Public Property IsAutoGenerated As Boolean
        Public Property HeaderStyle As Style
        Public Property CellStyle As Style

        ''' <summary>The cell's element for a row item (text columns: a TextBlock with the bound value).</summary>
        Public Overridable Function GenerateElement(ByVal item As Object) As UIElement
            Return New TextBlock With {.Text = CellText(item)}
        End Function

        ''' <summary>The cell's text for a row item.</summary>
        Public Overridable Function CellText(ByVal item As Object) As String
            Return ""
        End Function
    End Class

    Public Class DataGridBoundColumn
        Inherits DataGridColumn
        Public Property Binding As Binding

        Public Overrides Function CellText(ByVal item As Object) As String
            If Binding Is Nothing Then Return ""
            Return Convert.ToString(Binding.Evaluate(item, GetType(String)), Globalization.CultureInfo.CurrentCulture)
        End Function
    End Class

    Public Class DataGridTextColumn
        Inherits DataGridBoundColumn
        Public Property FontSize As Double
        Public Property FontWeight As FontWeight
        Public Property Foreground As Brush
    End Class

    ''' <summary>Each cell is a fresh copy of CellTemplate with its {Binding} values read from the row item.</summary>
    Public Class DataGridTemplateColumn
        Inherits DataGridColumn
        Public Property CellTemplate As DataTemplate
        Public Property CellEditingTemplate As DataTemplate

        Public Overrides Function GenerateElement(ByVal item As Object) As UIElement
            If CellTemplate Is Nothing Then Return Nothing
            Return CellTemplate.LoadContentFor(item)
        End Function

        Public Overrides Function CellText(ByVal item As Object) As String
            Return Headless.Describe.ElementText(GenerateElement(item))
        End Function
    End Class

    Public Enum DataGridHeadersVisibility
        None = 0
        Column = 1
        Row = 2
        All = 3
    End Enum
    Public Enum DataGridGridLinesVisibility
        None = 0
        Horizontal = 1
        Vertical = 2
        All = 3
    End Enum
    Public Enum DataGridSelectionMode
        Extended
        [Single]
    End Enum

    ''' <summary>
    ''' Rows are read live from ItemsSource. Setting ItemsSource regenerates the automatic columns at once,
    ''' one per property of the items (TypeDescriptor; ITypedList sources give them even with no rows), after
    ''' the declared columns.
    ''' </summary>
    Public Class DataGrid
        Inherits Control
        Private _itemsSource As IEnumerable
        Private _selected As Object
        Public ReadOnly Property Columns As New ObservableCollection(Of DataGridColumn)
        Public Property AutoGenerateColumns As Boolean = True
        Public Property IsReadOnly As Boolean
        Public Property HeadersVisibility As DataGridHeadersVisibility = DataGridHeadersVisibility.Column
        Public Property GridLinesVisibility As DataGridGridLinesVisibility = DataGridGridLinesVisibility.Vertical
        Public Property SelectionMode As DataGridSelectionMode
        Public Property CanUserSortColumns As Boolean = True
        Public Property CanUserReorderColumns As Boolean = True
        Public Property CanUserResizeColumns As Boolean = True
        Public Property RowHeight As Double = Double.NaN
        Public Property ColumnWidth As Object
        Public Property RowBackground As Brush
        Public Property AlternatingRowBackground As Brush
        Public Property HorizontalScrollBarVisibility As ScrollBarVisibility
        Public Property VerticalScrollBarVisibility As ScrollBarVisibility
        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Property ItemsSource As IEnumerable
            Get
                Return _itemsSource
            End Get
            Set(ByVal value As IEnumerable)
                _itemsSource = value
                For i As Integer = Columns.Count - 1 To 0 Step -1
                    If Columns(i).IsAutoGenerated Then Columns.RemoveAt(i)
                Next
                If AutoGenerateColumns AndAlso value IsNot Nothing Then GenerateColumns(value)
                SelectedItem = Nothing
            End Set
        End Property

        Private Sub GenerateColumns(ByVal source As IEnumerable)
            Dim props As PropertyDescriptorCollection = Nothing
            Dim typed As ITypedList = TryCast(source, ITypedList)
            If typed IsNot Nothing Then
                props = typed.GetItemProperties(Nothing)
            Else
                For Each first As Object In source
                    If first IsNot Nothing Then props = TypeDescriptor.GetProperties(first)
                    Exit For
                Next
            End If
            If props Is Nothing Then Return
            For Each p As PropertyDescriptor In props
                Dim col As New DataGridTextColumn With {.Header = p.Name, .Binding = New Binding(p.Name), .IsAutoGenerated = True}
                Columns.Add(col)
            Next
        End Sub

        ''' <summary>The current rows of ItemsSource.</summary>
        Public Function RowItems() As List(Of Object)
            Dim l As New List(Of Object)
            If _itemsSource IsNot Nothing Then
                For Each o As Object In _itemsSource
                    l.Add(o)
                Next
            End If
            Return l
        End Function

        ''' <summary>A new element for the cell of row rowIndex in column, parented to the grid.</summary>
        Public Function GetCellContent(ByVal rowIndex As Integer, ByVal column As DataGridColumn) As UIElement
            Dim rows As List(Of Object) = RowItems()
            If rowIndex < 0 OrElse rowIndex >= rows.Count Then Return Nothing
            Dim el As UIElement = column.GenerateElement(rows(rowIndex))
            If el IsNot Nothing Then el.ParentElement = Me
            Return el
        End Function

        Public Property SelectedItem As Object
            Get
                Return _selected
            End Get
            Set(ByVal value As Object)
                If Object.Equals(_selected, value) Then Return
                Dim old As Object = _selected
                _selected = value
                RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(If(old Is Nothing, {}, {old}), If(value Is Nothing, {}, {value})) With {.OriginalSource = Me})
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                If _selected Is Nothing Then Return -1
                Return RowItems().IndexOf(_selected)
            End Get
            Set(ByVal value As Integer)
                Dim rows As List(Of Object) = RowItems()
                SelectedItem = If(value >= 0 AndAlso value < rows.Count, rows(value), Nothing)
            End Set
        End Property

    End Class

End Namespace

Namespace wmtLibrarys.Controls
    ''' <summary>An editable ComboBox: _TextBoxInput holds the typed or chosen text; choosing an item copies its text there.</summary>
    Public Class wmtLibComboBoxEditable
        Inherits System.Windows.Controls.ComboBox
        Public _TextBoxInput As New System.Windows.Controls.TextBox

        Public Property Text As String
            Get
                Return _TextBoxInput.Text
            End Get
            Set(ByVal value As String)
                _TextBoxInput.Text = value
            End Set
        End Property

        Protected Overrides Sub OnSelectionChanged(ByVal oldItem As Object)
            If SelectedItem IsNot Nothing Then _TextBoxInput.Text = ItemText(SelectedItem)
            MyBase.OnSelectionChanged(oldItem)
        End Sub
    End Class
End Namespace

Namespace System.Windows.Data
    Public Interface IValueConverter
        Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object
        Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As Globalization.CultureInfo) As Object
    End Interface

    Public Enum BindingMode
        OneWay = 1
        OneTime = 2
        TwoWay = 3
    End Enum

    ''' <summary>A one-way read of Path (dotted) from a source item, through Converter and StringFormat.</summary>
    Public Class Binding
        Public Property Path As String = ""
        Public Property Converter As IValueConverter
        Public Property ConverterParameter As Object
        Public Property Mode As BindingMode = BindingMode.OneWay
        Public Property StringFormat As String
        Public Property ElementName As String
        Public Property Source As Object
        Public Property FallbackValue As Object
        Public Property TargetNullValue As Object
        Public Sub New()
        End Sub
        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub

        Public Function Evaluate(ByVal item As Object, ByVal targetType As Type) As Object
            Dim v As Object = If(Source, item)
            If Not String.IsNullOrEmpty(Path) AndAlso Path <> "." Then
                For Each part As String In Path.Split("."c)
                    If v Is Nothing Then Exit For
                    Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(v).Find(part.Trim(), True)
                    If p Is Nothing Then
                        v = FallbackValue
                        Exit For
                    End If
                    v = p.GetValue(v)
                Next
            End If
            If TypeOf v Is DBNull Then v = Nothing
            If v Is Nothing AndAlso TargetNullValue IsNot Nothing Then v = TargetNullValue
            If Converter IsNot Nothing Then v = Converter.Convert(v, targetType, ConverterParameter, Globalization.CultureInfo.CurrentCulture)
            If Not String.IsNullOrEmpty(StringFormat) AndAlso v IsNot Nothing Then
                Dim f As String = StringFormat
                If Not f.Contains("{") Then f = "{0:" & f & "}"
                v = String.Format(Globalization.CultureInfo.CurrentCulture, f, v)
            End If
            Return v
        End Function
    End Class
End Namespace

Namespace System.Windows.Browser
    Public Class HtmlPopupWindowOptions
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property Top As Integer
        Public Property Left As Integer
        Public Property Toolbar As Boolean
        Public Property Status As Boolean
        Public Property Menubar As Boolean
        Public Property Directories As Boolean
        Public Property Location As Boolean
        Public Property Resizeable As Boolean
        Public Property Scrollbars As Boolean
    End Class

    Public Class HtmlElement
        Public Sub Focus()
            HtmlPage.Record("focus", "")
        End Sub
    End Class

    Public Class HtmlWindow
        Public Function Eval(ByVal code As String) As Object
            HtmlPage.Record("eval", code)
            Return Nothing
        End Function
        Public Sub Navigate(ByVal navigateToUri As Uri)
            HtmlPage.Record("navigate", navigateToUri.OriginalString)
        End Sub
        Public Sub Navigate(ByVal navigateToUri As Uri, ByVal target As String)
            HtmlPage.Record("navigate", navigateToUri.OriginalString)
        End Sub
        Public Sub Alert(ByVal alertText As String)
            HtmlPage.Record("alert", alertText)
        End Sub
    End Class

    ''' <summary>
    ''' No browser: IsEnabled is False and every call is recorded in Recorded as "navigate URL", "popup URL",
    ''' "eval CODE", "alert TEXT" or "focus", and printed as "[browser] URL" (navigate, popup) or "[browser] KIND TEXT" (its first line).
    ''' </summary>
    Public NotInheritable Class HtmlPage
        Public Shared ReadOnly Recorded As New List(Of String)
        Public Shared ReadOnly Property Window As New HtmlWindow
        Public Shared ReadOnly Property Plugin As New HtmlElement
        Public Shared ReadOnly Property IsEnabled As Boolean
            Get
                Return False
            End Get
        End Property
        Public Shared ReadOnly Property IsPopupWindowAllowed As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared Function PopupWindow(ByVal navigateToUri As Uri, ByVal target As String, ByVal options As HtmlPopupWindowOptions) As HtmlWindow
            Record("popup", navigateToUri.OriginalString)
            Return New HtmlWindow
        End Function

        Friend Shared Sub Record(ByVal kind As String, ByVal text As String)
            SyncLock Recorded
                Recorded.Add((kind & " " & text).Trim())
            End SyncLock
            If kind = "navigate" OrElse kind = "popup" Then
                Console.WriteLine("[browser] " & text)
            Else
                Console.WriteLine(("[browser] " & kind & " " & text.Split(ChrW(10))(0)).Trim())
            End If
        End Sub
    End Class
End Namespace
