' Stand-in for the browser's Silverlight plug-in: starts LoginEnter's App and carries out typed user actions.
'
' API (for the program's Main and for tests):
'   Dim a As Actions = Actions.Start([source])   creates LoginEnter.App, sets Host.Source (default
'                                                 http://localhost/ClientBin/LoginEnter.xap), raises Startup
'                                                 (which shows the RootVisual) and runs pending dispatcher work.
'   a.Run(line) As String                          one action, as typed; returns what it prints:
'       set NAME VALUE | click NAME | doubleclick NAME | show [NAME] | wait SECONDS | quit
'   a.Find(name) As Object                         the element a NAME denotes, or Nothing.
' NAME: an x:Name, or a dotted path through nested controls (layout.TextBox1), looked up in the topmost
' open window first, then the other open windows, then the root visual (a name not in a scope is also
' searched for in the nested controls' scopes); GRID[row].HEADER is the button in that data-grid row's
' cell under the column whose header text is HEADER; LIST[i] is item i of a list or menu (LIST[i][j] item j
' of that item's items, LIST[i].NAME a named element inside it); CHART[i] is object i of a chart (its series,
' indicators and line studies, as show numbers them), which click selects and doubleclick double-clicks.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Headless
Imports System.Windows.Threading

Public Class Actions
    Public ReadOnly App As Application
    Public Property QuitRequested As Boolean

    Private Sub New(ByVal app As Application)
        Me.App = app
    End Sub

    Public Shared Function Start(Optional ByVal source As String = Nothing) As Actions
        ' The app is built from the LoginEnter assembly loaded locally, unlike the browser
        ' plug-in, which downloads the XAP at its source address and loads the app from it; here
        ' the source is only stored in Host.Source.
        Dim asm As Reflection.Assembly = Reflection.Assembly.Load("LoginEnter")
        Dim t As Type = asm.GetType("LoginEnter.App", True)
        Dim app As Application = CType(Activator.CreateInstance(t), Application)
        If Not String.IsNullOrEmpty(source) Then app.Host.Source = New Uri(source)
        Dispatcher.Invoke(AddressOf app.RaiseStartup)
        Dispatcher.Main.RunPending()
        Return New Actions(app)
    End Function

    ''' <summary>Carries out one typed action and returns its output (empty if none).</summary>
    Public Function Run(ByVal line As String) As String
        line = If(line, "").Trim()
        If line = "" OrElse line.StartsWith("#") Then Return ""
        Dim sp As Integer = line.IndexOf(" "c)
        Dim verb As String = If(sp < 0, line, line.Substring(0, sp)).ToLowerInvariant()
        Dim rest As String = If(sp < 0, "", line.Substring(sp + 1).Trim())
        Dim result As String = ""
        Try
            result = Perform(verb, rest)
        Catch ex As Exception
            result = "[host] " & ex.GetType().Name & ": " & ex.Message
        End Try
        ' Queued dispatcher work runs only here, after each action, and during wait, whereas the
        ' browser plug-in's UI thread processes it continuously while the page is open.
        Dispatcher.Main.RunPending()
        Return result
    End Function

    Private Function Perform(ByVal verb As String, ByVal rest As String) As String
        Dim result As String = ""
        Select Case verb
            Case "quit", "exit"
                QuitRequested = True
                Dispatcher.Invoke(AddressOf App.RaiseExit)
                Return ""
            Case "wait"
                Dim secs As Double
                If Not Double.TryParse(rest, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, secs) Then Return "[host] wait needs seconds"
                Dispatcher.Main.RunFor(secs)
                Return ""
            Case "show"
                result = Show(rest)
            Case "set"
                Dim sp2 As Integer = rest.IndexOf(" "c)
                Dim name As String = If(sp2 < 0, rest, rest.Substring(0, sp2))
                Dim value As String = If(sp2 < 0, "", rest.Substring(sp2 + 1))
                result = DoSet(name, value)
            Case "click"
                result = DoClick(rest)
            Case "doubleclick"
                Dim s As ModulusFE.Series = TryCast(Find(rest), ModulusFE.Series)
                If s Is Nothing Then Return "[host] " & rest & " is not a chart series"
                Dispatcher.Invoke(AddressOf s.PerformDoubleClick)
            Case Else
                result = "[host] unknown action: " & verb & " (set, click, doubleclick, show, wait, quit)"
        End Select
        Return result
    End Function

    ' ---------------- names ----------------

    ''' <summary>The scopes searched for a first name: open windows (topmost first), then the root visual.</summary>
    Private Function Roots() As List(Of FrameworkElement)
        Dim l As New List(Of FrameworkElement)
        For i As Integer = ChildWindow.OpenWindows.Count - 1 To 0 Step -1
            Dim w As FrameworkElement = TryCast(ChildWindow.OpenWindows(i), FrameworkElement)
            If w IsNot Nothing Then l.Add(w)
        Next
        Dim rv As FrameworkElement = TryCast(App.RootVisual, FrameworkElement)
        If rv IsNot Nothing Then l.Add(rv)
        Return l
    End Function

    Public Function Find(ByVal name As String) As Object
        Dim m As Match = Regex.Match(name, "^(.+?)((?:\[\d+\])+)(?:\.(.+))?$")
        If m.Success Then
            Dim cur As Object = Find(m.Groups(1).Value)
            For Each i As Match In Regex.Matches(m.Groups(2).Value, "\d+")
                If TypeOf cur Is DataGrid Then Return CellButton(DirectCast(cur, DataGrid), Integer.Parse(i.Value), m.Groups(3).Value)
                cur = ItemAt(cur, Integer.Parse(i.Value))
            Next
            For Each p As String In If(m.Groups(3).Success, m.Groups(3).Value.Split("."c), {})
                cur = FindIn(cur, p)
            Next
            Return cur
        End If
        Dim parts As String() = name.Split("."c)
        For Each root As FrameworkElement In Roots()
            Dim cur As Object = root
            For Each p As String In parts
                cur = FindIn(cur, p)
                If cur Is Nothing Then Exit For
            Next
            If cur IsNot Nothing Then Return cur
        Next
        Return Nothing
    End Function

    ''' <summary>Item i of a list or menu, object i of a chart, else Nothing.</summary>
    Private Shared Function ItemAt(ByVal owner As Object, ByVal i As Integer) As Object
        Dim all As IList = If(TypeOf owner Is ItemsControl, DirectCast(owner, ItemsControl).Items, If(TypeOf owner Is ModulusFE.StockChartX, DirectCast(owner, ModulusFE.StockChartX).Objects, Nothing))
        Return If(all IsNot Nothing AndAlso i < all.Count, all(i), Nothing)
    End Function

    ''' <summary>A name in the element's own scope, else in the scopes met going down its tree and named controls (breadth first).</summary>
    Private Shared Function FindIn(ByVal scopeOwner As Object, ByVal name As String) As Object
        Dim queue As New Queue(Of UIElement)
        Dim seen As New HashSet(Of Object)
        Dim first As UIElement = TryCast(scopeOwner, UIElement)
        If first Is Nothing Then Return Nothing
        queue.Enqueue(first)
        While queue.Count > 0
            Dim u As UIElement = queue.Dequeue()
            If Not seen.Add(u) Then Continue While
            Dim fe As FrameworkElement = TryCast(u, FrameworkElement)
            If fe IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, Object) In fe.NamedElements()
                    If kv.Key = name Then Return kv.Value
                Next
                For Each kv As KeyValuePair(Of String, Object) In fe.NamedElements()
                    If TypeOf kv.Value Is UIElement Then queue.Enqueue(DirectCast(kv.Value, UIElement))
                Next
            End If
            For Each c As UIElement In u.ChildElements()
                If c IsNot Nothing Then queue.Enqueue(c)
            Next
        End While
        Return Nothing
    End Function

    Private Shared Function CellButton(ByVal grid As DataGrid, ByVal row As Integer, ByVal header As String) As Object
        For Each col As DataGridColumn In grid.Columns
            If Describe.ElementText(col.Header) = header Then
                Dim cell As UIElement = grid.GetCellContent(row, col)
                Return If(FirstButton(cell), cell)
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function FirstButton(ByVal el As UIElement) As ButtonBase
        If el Is Nothing Then Return Nothing
        If TypeOf el Is ButtonBase Then Return DirectCast(el, ButtonBase)
        For Each c As UIElement In el.ChildElements()
            Dim b As ButtonBase = FirstButton(c)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Why a user could not act on the element (hidden or disabled, itself or a container), or Nothing.</summary>
    Private Shared Function Blocked(ByVal el As Object) As String
        Dim u As UIElement = TryCast(el, UIElement)
        While u IsNot Nothing
            If u.Visibility <> Visibility.Visible Then Return "hidden"
            Dim c As Control = TryCast(u, Control)
            If c IsNot Nothing AndAlso Not c.IsEnabled Then Return "disabled"
            u = u.ParentElement
        End While
        Return Nothing
    End Function

    ' ---------------- actions ----------------

    Private Function DoClick(ByVal name As String) As String
        Dim el As Object = Find(name)
        If el Is Nothing Then Return "[host] no element " & name
        Dim why As String = Blocked(el)
        If why IsNot Nothing Then Return "[host] " & name & " is " & why
        If TypeOf el Is ButtonBase Then
            Dispatcher.Invoke(AddressOf DirectCast(el, ButtonBase).PerformClick)
        ElseIf TypeOf el Is MenuItem Then
            Dispatcher.Invoke(AddressOf DirectCast(el, MenuItem).PerformClick)
        ElseIf TypeOf el Is ModulusFE.Series Then
            Dispatcher.Invoke(AddressOf DirectCast(el, ModulusFE.Series).PerformClick)
        ElseIf TypeOf el Is ModulusFE.LineStudies.LineStudy Then
            Dispatcher.Invoke(AddressOf DirectCast(el, ModulusFE.LineStudies.LineStudy).PerformClick)
        ElseIf TypeOf el Is UIElement Then
            Dim u As UIElement = DirectCast(el, UIElement)
            Dispatcher.Invoke(AddressOf u.RaiseMouseLeftButtonDown)
        Else
            Return "[host] " & name & " cannot be clicked"
        End If
        Return ""
    End Function

    Private Function DoSet(ByVal name As String, ByVal value As String) As String
        Dim el As Object = Find(name)
        If el Is Nothing Then Return "[host] no element " & name
        Dim why As String = Blocked(el)
        If why IsNot Nothing Then Return "[host] " & name & " is " & why
        Dim msg As String = ""
        Dispatcher.Invoke(Sub() msg = Apply(el, name, value))
        Return msg
    End Function

    Private Shared Function Apply(ByVal el As Object, ByVal name As String, ByVal value As String) As String
        If TypeOf el Is wmtLibrarys.Controls.wmtLibComboBoxEditable Then
            Dim cb As wmtLibrarys.Controls.wmtLibComboBoxEditable = DirectCast(el, wmtLibrarys.Controls.wmtLibComboBoxEditable)
            Dim i As Integer = IndexOfText(cb, value)
            If i >= 0 Then cb.SelectedIndex = i
            cb._TextBoxInput.Text = value
            Return ""
        End If
        If TypeOf el Is PasswordBox Then
            DirectCast(el, PasswordBox).Password = value
        ElseIf TypeOf el Is TextBox Then
            DirectCast(el, TextBox).Text = value
        ElseIf TypeOf el Is Selector Then
            Dim sel As Selector = DirectCast(el, Selector)
            Dim i As Integer = IndexOfText(sel, value)
            If i < 0 Then Return "[host] " & name & " has no item " & value
            sel.SelectedIndex = i
            If TypeOf el Is ComboBox Then DirectCast(el, ComboBox).RaiseDropDownClosed()
        ElseIf TypeOf el Is DatePicker Then
            If value.Trim() = "" Then
                DirectCast(el, DatePicker).SelectedDate = Nothing
            Else
                DirectCast(el, DatePicker).SelectedDate = Date.Parse(value, Globalization.CultureInfo.InvariantCulture)
            End If
        ElseIf TypeOf el Is ToggleButton Then
            Dim tb As ToggleButton = DirectCast(el, ToggleButton)
            Dim want As Boolean = {"true", "1", "yes", "on", "checked"}.Contains(value.Trim().ToLowerInvariant())
            If (tb.IsChecked = True) = want Then Return ""
            If TypeOf tb Is CheckBox OrElse want Then
                tb.PerformClick()
            Else
                tb.IsChecked = False
            End If
        Else
            Return "[host] " & name & " (" & el.GetType().Name & ") cannot be set"
        End If
        Return ""
    End Function

    Private Shared Function IndexOfText(ByVal ic As ItemsControl, ByVal text As String) As Integer
        For i As Integer = 0 To ic.Items.Count - 1
            If Describe.ItemText(ic, ic.Items(i)) = text Then Return i
        Next
        Return -1
    End Function

    ' ---------------- show ----------------

    ''' <summary>Named elements with their text, selection, items and data-grid rows: of NAME, else of the open windows, else of the root visual.</summary>
    Private Function Show(ByVal name As String) As String
        Dim sb As New StringBuilder
        If name <> "" Then
            Dim el As Object = Find(name)
            If el Is Nothing Then Return "[host] no element " & name
            Describe1(sb, name, el)
            ShowScope(sb, name & ".", TryCast(el, FrameworkElement), New HashSet(Of Object))
        Else
            Dim all As List(Of FrameworkElement) = Roots()
            Dim wins As List(Of FrameworkElement) = all.Where(Function(r) ChildWindow.OpenWindows.Contains(r)).ToList()
            If wins.Count = 0 Then wins = all
            For Each w As FrameworkElement In wins
                sb.AppendLine("== " & w.GetType().Name & If(TypeOf w Is ChildWindow, " """ & Describe.ElementText(w) & """", ""))
                ShowScope(sb, "", w, New HashSet(Of Object))
            Next
        End If
        Return sb.ToString().TrimEnd()
    End Function

    Private Shared Sub ShowScope(ByVal sb As StringBuilder, ByVal prefix As String, ByVal owner As FrameworkElement, ByVal seen As HashSet(Of Object))
        If owner Is Nothing OrElse Not seen.Add(owner) Then Return
        Dim named As New HashSet(Of Object)
        For Each kv As KeyValuePair(Of String, Object) In owner.NamedElements()
            If kv.Value Is owner Then Continue For
            named.Add(kv.Value)
            Describe1(sb, prefix & kv.Key, kv.Value)
            Dim fe As FrameworkElement = TryCast(kv.Value, FrameworkElement)
            If fe IsNot Nothing AndAlso fe.NamedElements().Any() Then ShowScope(sb, prefix & kv.Key & ".", fe, seen)
        Next
        ' controls added by code (not named here) that carry their own names
        For Each fe As FrameworkElement In ForeignScopes(owner, named)
            ShowScope(sb, prefix, fe, seen)
        Next
    End Sub

    Private Shared Function ForeignScopes(ByVal u As UIElement, ByVal named As HashSet(Of Object)) As List(Of FrameworkElement)
        Dim found As New List(Of FrameworkElement)
        For Each c As UIElement In u.ChildElements()
            If c Is Nothing Then Continue For
            Dim fe As FrameworkElement = TryCast(c, FrameworkElement)
            If fe IsNot Nothing AndAlso fe.NamedElements().Any() Then
                If Not named.Contains(fe) Then found.Add(fe)
            Else
                found.AddRange(ForeignScopes(c, named))
            End If
        Next
        Return found
    End Function

    Private Shared Sub Describe1(ByVal sb As StringBuilder, ByVal path As String, ByVal el As Object)
        sb.Append(path).Append(" ").Append(el.GetType().Name)
        Dim text As String = ""
        If TypeOf el Is ContentControl AndAlso TypeOf DirectCast(el, ContentControl).Content Is UIElement AndAlso Not TypeOf el Is Selector Then
            text = ""
        ElseIf TypeOf el Is UIElement AndAlso (TypeOf el Is Panel OrElse TypeOf el Is Border) Then
            text = ""
        Else
            text = Describe.ElementText(el)
        End If
        If text <> "" Then sb.Append(" """).Append(text).Append("""")
        If TypeOf el Is ItemsControl AndAlso Not TypeOf el Is TabControl Then
            Dim ic As ItemsControl = DirectCast(el, ItemsControl)
            If ic.Items.Count > 0 Then sb.Append(" items: ").Append(String.Join(" | ", ic.Items.Cast(Of Object)().Select(Function(x, i) "[" & i & "] " & Describe.ItemText(ic, x))))
        End If
        Dim u As UIElement = TryCast(el, UIElement)
        If u IsNot Nothing AndAlso u.Visibility <> Visibility.Visible Then sb.Append(" (hidden)")
        Dim c As Control = TryCast(el, Control)
        If c IsNot Nothing AndAlso Not c.IsEnabled Then sb.Append(" (disabled)")
        sb.AppendLine()
        Dim chart As ModulusFE.StockChartX = TryCast(el, ModulusFE.StockChartX)
        If chart IsNot Nothing Then
            Dim objs As List(Of Object) = chart.Objects
            For i As Integer = 0 To objs.Count - 1
                sb.Append("  [").Append(i).Append("] ").Append(objs(i).ToString()).AppendLine(If(objs(i).Selected, " (selected)", ""))
            Next
        End If
        Dim g As DataGrid = TryCast(el, DataGrid)
        If g IsNot Nothing Then
            Dim cols As List(Of DataGridColumn) = g.Columns.ToList()
            sb.Append("  | ").AppendLine(String.Join(" | ", cols.Select(Function(x) Describe.ElementText(x.Header))))
            Dim rows As List(Of Object) = g.RowItems()
            For r As Integer = 0 To rows.Count - 1
                Dim item As Object = rows(r)
                sb.Append("  [").Append(r).Append("] ").AppendLine(String.Join(" | ", cols.Select(Function(x) x.CellText(item))))
            Next
        End If
    End Sub
End Class
