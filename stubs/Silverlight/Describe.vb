' Stand-in for the Silverlight runtime: the text a user would read off an element, for the headless host's
' "show" and for data-grid template cells (no rendering exists to look at).
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Namespace System.Windows.Headless

    Public NotInheritable Class Describe

        ''' <summary>The element's visible text: its text, password mask, date, selection, content or header.</summary>
        Public Shared Function ElementText(ByVal el As Object) As String
            If el Is Nothing Then Return ""
            If TypeOf el Is String Then Return CStr(el)
            If TypeOf el Is TextBlock Then Return DirectCast(el, TextBlock).Text
            If TypeOf el Is TextBox Then Return DirectCast(el, TextBox).Text
            If TypeOf el Is PasswordBox Then Return New String("*"c, DirectCast(el, PasswordBox).Password.Length)
            If TypeOf el Is DatePicker Then Return DirectCast(el, DatePicker).Text
            If TypeOf el Is wmtLibrarys.Controls.wmtLibComboBoxEditable Then Return DirectCast(el, wmtLibrarys.Controls.wmtLibComboBoxEditable)._TextBoxInput.Text
            If TypeOf el Is TabControl Then
                Dim tab As HeaderedContentControl = TryCast(DirectCast(el, TabControl).SelectedItem, HeaderedContentControl)
                Return If(tab Is Nothing, "", ElementText(tab.Header))
            End If
            If TypeOf el Is Selector Then
                Dim sel As Selector = DirectCast(el, Selector)
                Return If(sel.SelectedItem Is Nothing, "", ItemText(sel, sel.SelectedItem))
            End If
            If TypeOf el Is ToggleButton Then
                Return If(DirectCast(el, ToggleButton).IsChecked = True, "[x] ", "[ ] ") & ElementText(DirectCast(el, ContentControl).Content)
            End If
            If TypeOf el Is HeaderedContentControl AndAlso DirectCast(el, HeaderedContentControl).Header IsNot Nothing Then Return ElementText(DirectCast(el, HeaderedContentControl).Header)
            If TypeOf el Is HeaderedItemsControl Then Return ElementText(DirectCast(el, HeaderedItemsControl).Header)
            If TypeOf el Is ChildWindow Then Return ElementText(DirectCast(el, ChildWindow).Title)
            If TypeOf el Is ContentControl Then
                Dim c As Object = DirectCast(el, ContentControl).Content
                If TypeOf c Is UIElement Then Return DeepText(DirectCast(c, UIElement))
                Return If(c Is Nothing, "", c.ToString())
            End If
            If TypeOf el Is Image Then
                Dim src As Object = DirectCast(el, Image).Source
                Return If(src Is Nothing, "", src.ToString())
            End If
            If OverridesToString(el) Then Return el.ToString()
            If TypeOf el Is Panel OrElse TypeOf el Is Border Then Return DeepText(DirectCast(el, UIElement))
            Return ""
        End Function

        ''' <summary>The texts of an element and its visible descendants, joined by spaces.</summary>
        Public Shared Function DeepText(ByVal el As UIElement) As String
            If el Is Nothing OrElse el.Visibility <> Visibility.Visible Then Return ""
            If Not (TypeOf el Is Panel OrElse TypeOf el Is Border OrElse TypeOf el Is UserControl) Then Return ElementText(el)
            Dim parts As New List(Of String)
            For Each c As UIElement In el.ChildElements()
                Dim t As String = DeepText(c)
                If t <> "" Then parts.Add(t)
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>The text of one item of an items control.</summary>
        Public Shared Function ItemText(ByVal owner As ItemsControl, ByVal item As Object) As String
            Dim cc As ContentControl = TryCast(item, ContentControl)
            If cc IsNot Nothing AndAlso TypeOf cc.Content Is UIElement Then Return DeepText(DirectCast(cc.Content, UIElement))
            If TypeOf item Is HeaderedContentControl OrElse TypeOf item Is HeaderedItemsControl Then Return ElementText(item)
            Return owner.ItemText(item)
        End Function

        ''' <summary>True when the object's class (outside this stand-in) supplies its own ToString.</summary>
        Public Shared Function OverridesToString(ByVal o As Object) As Boolean
            Dim m As Reflection.MethodInfo = o.GetType().GetMethod("ToString", Type.EmptyTypes)
            Return m IsNot Nothing AndAlso m.DeclaringType IsNot GetType(Object) AndAlso m.DeclaringType.Assembly IsNot GetType(Describe).Assembly
        End Function
    End Class

End Namespace
