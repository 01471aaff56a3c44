' Stand-in for the Silverlight runtime: the XAML loader behind Application.LoadComponent. It reads the
' embedded XAML of the component's assembly and fills the existing instance by reflection: element types
' (presentation/sdk namespaces or clr-namespace types of any loaded assembly), attributes with string
' conversion, attached properties, property elements, content properties, resources, x:Name (FindName),
' event attributes bound to the root object's method, DataTemplates kept for per-row instantiation.
Imports System.Globalization
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Xml.Linq

Namespace System.Windows.Markup

    ''' <summary>
    ''' XAML text is turned into object state by reflection, either from a component URI
    ''' (LoadComponent, which reads the embedded resource) or from a string (Load). Load first
    ''' checks that the root element's type fits the component, then calls Fill on it. Fill
    ''' registers x:Name, applies attributes, then walks child elements: property elements go to
    ''' SetPropertyElement and the rest go through Build and AddContent. The name scope, ignorable
    ''' namespaces and template row item travel in a Context object. Each DataTemplate keeps its
    ''' first child and builds it again for each row item with a fresh scope.
    ''' </summary>
    Public Class XamlParseException
        Inherits Exception
        Public Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public NotInheritable Class XamlLoader
        Private Const XNs As String = "http://schemas.microsoft.com/winfx/2006/xaml"
        Private Const PresentationNs As String = "http://schemas.microsoft.com/winfx/2006/xaml/presentation"
        Private Shared ReadOnly IgnoredNs As String() = {"http://schemas.microsoft.com/expression/blend/2008", "http://schemas.openxmlformats.org/markup-compatibility/2006"}
        Private Shared ReadOnly PresentationNamespaces As String() = {"System.Windows.Controls", "System.Windows.Controls.Primitives", "System.Windows.Shapes", "System.Windows.Media", "System.Windows.Media.Animation", "System.Windows"}
        Private Shared ReadOnly TypeCache As New Dictionary(Of String, Type)

        ''' <summary>What one load needs: the root object (event handlers), its name scope, resources, and the row item inside a template.</summary>
        Private Class Context
            Public Root As Object
            Public Scope As Dictionary(Of String, Object)
            Public Item As Object
            Public Ignorable As New HashSet(Of String)
            Public Source As String
        End Class

        ''' <summary>Loads "/Assembly;component/path.xaml" into component.</summary>
        Public Shared Sub LoadComponent(ByVal component As Object, ByVal uri As Uri)
            Dim s As String = uri.OriginalString.TrimStart("/"c)
            Dim semi As Integer = s.IndexOf(";"c)
            If semi < 0 Then Throw New XamlParseException("Not a component uri: " & uri.OriginalString)
            Dim asmName As String = s.Substring(0, semi)
            Dim asm As Assembly = FindAssembly(asmName)
            If asm Is Nothing Then asm = component.GetType().Assembly
            Dim text As String
            Using st As IO.Stream = asm.GetManifestResourceStream(s)
                If st Is Nothing Then Throw New XamlParseException("XAML resource not found: " & s)
                Using r As New IO.StreamReader(st)
                    text = r.ReadToEnd()
                End Using
            End Using
            Load(component, text, s)
        End Sub

        ''' <summary>Fills component from XAML text (the root element's type must be the component's type or a base of it).</summary>
        Public Shared Sub Load(ByVal component As Object, ByVal xamlText As String, Optional ByVal sourceName As String = "")
            LoadReferences(component.GetType().Assembly)
            Dim doc As XDocument = XDocument.Parse(xamlText)
            Dim rootEl As XElement = doc.Root
            Dim ctx As New Context With {.Root = component, .Source = sourceName}
            Dim fe As FrameworkElement = TryCast(component, FrameworkElement)
            If fe IsNot Nothing Then
                If fe.NameScope Is Nothing Then fe.NameScope = New Dictionary(Of String, Object)
                ctx.Scope = fe.NameScope
            Else
                ctx.Scope = New Dictionary(Of String, Object)
            End If
            Try
                Dim t As Type = ResolveType(rootEl.Name, ctx)
                If Not t.IsAssignableFrom(component.GetType()) Then
                    Throw New XamlParseException("root " & t.FullName & " does not match " & component.GetType().FullName)
                End If
                Fill(component, rootEl, ctx)
            Catch ex As XamlParseException
                Throw
            Catch ex As Exception
                Throw New XamlParseException(sourceName & ": " & ex.Message, ex)
            End Try
        End Sub

        Private Shared Function FindAssembly(ByVal name As String) As Assembly
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If String.Equals(a.GetName().Name, name, StringComparison.OrdinalIgnoreCase) Then Return a
            Next
            Try
                Return Assembly.Load(New AssemblyName(name))
            Catch
                Return Nothing
            End Try
        End Function

        Private Shared ReadOnly LoadedRefs As New HashSet(Of String)

        ''' <summary>Loads the assemblies referenced by the component's and the entry assembly, so clr-namespace types can be found.</summary>
        Private Shared Sub LoadReferences(ByVal asm As Assembly)
            For Each a As Assembly In {asm, Assembly.GetEntryAssembly()}
                If a Is Nothing OrElse Not LoadedRefs.Add(a.FullName) Then Continue For
                For Each n As AssemblyName In a.GetReferencedAssemblies()
                    Try
                        Assembly.Load(n)
                    Catch
                    End Try
                Next
            Next
        End Sub

        Private Shared Function ResolveType(ByVal name As XName, ByVal ctx As Context) As Type
            Dim key As String = name.NamespaceName & "|" & name.LocalName
            Dim t As Type = Nothing
            SyncLock TypeCache
                If TypeCache.TryGetValue(key, t) Then Return t
            End SyncLock
            Dim ns As String = name.NamespaceName
            If ns.StartsWith("clr-namespace:") Then
                Dim clr As String = ns.Substring("clr-namespace:".Length).Split(";"c)(0).Trim()
                t = FindClrType(clr & "." & name.LocalName)
            Else
                Dim own As Assembly = GetType(XamlLoader).Assembly
                For Each n As String In PresentationNamespaces
                    t = own.GetType(n & "." & name.LocalName)
                    If t IsNot Nothing Then Exit For
                Next
            End If
            If t Is Nothing Then Throw New XamlParseException(ctx.Source & ": unknown type " & name.LocalName & " (" & ns & ")")
            SyncLock TypeCache
                TypeCache(key) = t
            End SyncLock
            Return t
        End Function

        Private Shared Function FindClrType(ByVal fullName As String) As Type
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim t As Type = Nothing
                Try
                    t = a.GetType(fullName)
                Catch
                End Try
                If t IsNot Nothing Then Return t
            Next
            Return Nothing
        End Function

        Private Shared Function IsIgnored(ByVal ns As String, ByVal ctx As Context) As Boolean
            Return IgnoredNs.Contains(ns) OrElse ctx.Ignorable.Contains(ns)
        End Function

        ''' <summary>Creates the object of an element (a DataTemplate keeps its content for later), then fills it.</summary>
        Private Shared Function Build(ByVal el As XElement, ByVal ctx As Context) As Object
            Dim t As Type = ResolveType(el.Name, ctx)
            If t Is GetType(DataTemplate) Then
                Dim tpl As New DataTemplate
                Dim content As XElement = el.Elements().FirstOrDefault()
                Dim root As Object = ctx.Root
                Dim src As String = ctx.Source
                Dim ign As HashSet(Of String) = ctx.Ignorable
                If content IsNot Nothing Then
                    tpl.Factory = Function(item As Object)
                                      Dim c As New Context With {.Root = root, .Scope = New Dictionary(Of String, Object), .Item = item, .Source = src, .Ignorable = ign}
                                      Dim made As Object = Build(content, c)
                                      Dim fe As FrameworkElement = TryCast(made, FrameworkElement)
                                      If fe IsNot Nothing Then fe.NameScope = c.Scope
                                      Return TryCast(made, UIElement)
                                  End Function
                End If
                RegisterName(tpl, el, ctx)
                Return tpl
            End If
            Dim obj As Object
            Try
                obj = Activator.CreateInstance(t)
            Catch ex As TargetInvocationException
                Throw New XamlParseException(ctx.Source & ": creating " & t.Name & ": " & ex.InnerException.Message, ex.InnerException)
            End Try
            Fill(obj, el, ctx)
            Return obj
        End Function

        Private Shared Sub RegisterName(ByVal obj As Object, ByVal el As XElement, ByVal ctx As Context)
            Dim n As XAttribute = el.Attribute(XName.Get("Name", XNs))
            If n Is Nothing Then Return
            ctx.Scope(n.Value) = obj
            Dim fe As FrameworkElement = TryCast(obj, FrameworkElement)
            If fe IsNot Nothing Then fe.Name = n.Value
        End Sub

        ''' <summary>Sets attributes, then children (content or property elements).</summary>
        Private Shared Sub Fill(ByVal obj As Object, ByVal el As XElement, ByVal ctx As Context)
            For Each a As XAttribute In el.Attributes()
                If a.IsNamespaceDeclaration Then Continue For
                If a.Name.NamespaceName = "http://schemas.openxmlformats.org/markup-compatibility/2006" AndAlso a.Name.LocalName = "Ignorable" Then
                    For Each p As String In a.Value.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        Dim ns As XNamespace = el.GetNamespaceOfPrefix(p)
                        If ns IsNot Nothing Then ctx.Ignorable.Add(ns.NamespaceName)
                    Next
                End If
            Next
            RegisterName(obj, el, ctx)
            For Each a As XAttribute In el.Attributes()
                If a.IsNamespaceDeclaration OrElse IsIgnored(a.Name.NamespaceName, ctx) Then Continue For
                ' All x: attributes, including x:Key, are skipped here, so a resource can only be
                ' keyed through x:Name in AddResource. Silverlight keys dictionary entries by
                ' x:Key.
                If a.Name.NamespaceName = XNs Then Continue For
                SetAttribute(obj, a, ctx)
            Next

            Dim contentItems As New List(Of Object)
            For Each child As XElement In el.Elements()
                If IsIgnored(child.Name.NamespaceName, ctx) Then Continue For
                If child.Name.LocalName.Contains(".") Then
                    SetPropertyElement(obj, child, ctx)
                Else
                    contentItems.Add(Build(child, ctx))
                End If
            Next
            If contentItems.Count > 0 Then AddContent(obj, contentItems, el, ctx)
        End Sub

        ''' <summary>Puts child objects into the content property of obj.</summary>
        Private Shared Sub AddContent(ByVal obj As Object, ByVal items As List(Of Object), ByVal el As XElement, ByVal ctx As Context)
            If TypeOf obj Is Panel Then
                For Each i As Object In items
                    DirectCast(obj, Panel).Children.Add(AsElement(i, el, ctx))
                Next
            ElseIf TypeOf obj Is ItemsControl Then
                For Each i As Object In items
                    DirectCast(obj, ItemsControl).Items.Add(i)
                Next
            ElseIf TypeOf obj Is Style Then
                For Each i As Object In items
                    DirectCast(obj, Style).Setters.Add(DirectCast(i, SetterBase))
                Next
            Else
                ' The content property is picked only by the property name Content or Child.
                ' Silverlight reads the type's ContentPropertyAttribute, so types whose content
                ' property has another name are rejected here.
                Dim p As PropertyInfo = If(obj.GetType().GetProperty("Content"), obj.GetType().GetProperty("Child"))
                If p Is Nothing Then Throw New XamlParseException(ctx.Source & ": " & obj.GetType().Name & " takes no content")
                If items.Count > 1 Then Throw New XamlParseException(ctx.Source & ": " & obj.GetType().Name & " takes one child")
                p.SetValue(obj, items(0))
            End If
        End Sub

        Private Shared Function AsElement(ByVal i As Object, ByVal el As XElement, ByVal ctx As Context) As UIElement
            Dim u As UIElement = TryCast(i, UIElement)
            If u Is Nothing Then Throw New XamlParseException(ctx.Source & ": " & el.Name.LocalName & " cannot hold " & i.GetType().Name)
            Return u
        End Function

        Private Shared Sub AddResource(ByVal dict As ResourceDictionary, ByVal res As Object, ByVal ctx As Context)
            Dim key As Object = Nothing
            For Each kv As KeyValuePair(Of String, Object) In ctx.Scope
                If kv.Value Is res Then key = kv.Key
            Next
            If key Is Nothing Then Throw New XamlParseException(ctx.Source & ": resource without x:Name")
            dict.Add(key, res)
        End Sub

        ''' <summary>A property element "Type.Prop": a collection is added to, anything else is set to the single child.</summary>
        Private Shared Sub SetPropertyElement(ByVal obj As Object, ByVal pel As XElement, ByVal ctx As Context)
            Dim p As PropertyInfo = obj.GetType().GetProperty(pel.Name.LocalName.Split("."c)(1), BindingFlags.Public Or BindingFlags.Instance)
            If p Is Nothing Then Throw New XamlParseException(ctx.Source & ": unknown property element " & pel.Name.LocalName)
            Dim current As Object = p.GetValue(obj)
            Dim dict As ResourceDictionary = TryCast(current, ResourceDictionary)
            Dim children As New List(Of Object)
            For Each c As XElement In pel.Elements()
                If IsIgnored(c.Name.NamespaceName, ctx) Then Continue For
                Dim made As Object = Build(c, ctx)
                If dict IsNot Nothing Then AddResource(dict, made, ctx)
                children.Add(made)
            Next
            If dict IsNot Nothing Then Return
            If TypeOf current Is IList Then
                For Each c As Object In children
                    DirectCast(current, IList).Add(c)
                Next
            Else
                If children.Count <> 1 Then Throw New XamlParseException(ctx.Source & ": " & pel.Name.LocalName & " takes one child")
                p.SetValue(obj, children(0))
            End If
        End Sub

        Private Shared Function FindDP(ByVal owner As Type, ByVal name As String) As DependencyProperty
            Dim f As FieldInfo = owner.GetField(name & "Property", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If f Is Nothing Then Return Nothing
            Return TryCast(f.GetValue(Nothing), DependencyProperty)
        End Function

        ''' <summary>Sets an attached property (Grid.Row) or a property or event of obj from attribute text.</summary>
        Private Shared Sub SetAttribute(ByVal obj As Object, ByVal a As XAttribute, ByVal ctx As Context)
            Dim name As String = a.Name.LocalName
            If name.Contains(".") Then
                Dim parts As String() = name.Split("."c)
                ' The owner type of an attached property is always looked up among the
                ' presentation types, whatever prefix the attribute has. Silverlight resolves it
                ' through the prefix's namespace, which lets custom attached properties work.
                Dim dp As DependencyProperty = FindDP(ResolveType(XName.Get(parts(0), PresentationNs), ctx), parts(1))
                If dp Is Nothing Then Throw New XamlParseException(ctx.Source & ": unknown attached property " & name)
                DirectCast(obj, DependencyObject).SetValue(dp, ConvertMarkup(a.Value, dp.PropertyType, ctx))
                Return
            End If
            Dim t As Type = obj.GetType()
            Dim ev As EventInfo = t.GetEvent(name, BindingFlags.Public Or BindingFlags.Instance)
            If ev IsNot Nothing Then
                ev.AddEventHandler(obj, MakeHandler(ev.EventHandlerType, ctx.Root, a.Value, ctx))
                Return
            End If
            Dim p As PropertyInfo = t.GetProperty(name, BindingFlags.Public Or BindingFlags.Instance)
            If p Is Nothing OrElse Not p.CanWrite Then Throw New XamlParseException(ctx.Source & ": " & t.Name & " has no settable property or event " & name)
            p.SetValue(obj, ConvertMarkup(a.Value, p.PropertyType, ctx))
        End Sub

        ''' <summary>A delegate of handlerType calling the root's method (any access; 0 or 2 parameters, converted).</summary>
        Private Shared Function MakeHandler(ByVal handlerType As Type, ByVal root As Object, ByVal methodName As String, ByVal ctx As Context) As [Delegate]
            Dim invokeM As MethodInfo = handlerType.GetMethod("Invoke")
            Dim ps As ParameterExpression() = invokeM.GetParameters().Select(Function(x) Expression.Parameter(x.ParameterType, x.Name)).ToArray()
            Dim m As MethodInfo = Nothing
            Dim rt As Type = root.GetType()
            While rt IsNot Nothing AndAlso m Is Nothing
                ' A method with no parameters is accepted as a handler, and arguments are cast to
                ' the method's parameter types. Silverlight needs the handler to match the event's
                ' delegate signature.
                m = rt.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly).Where(Function(x) x.Name = methodName AndAlso (x.GetParameters().Length = ps.Length OrElse x.GetParameters().Length = 0)).OrderByDescending(Function(x) x.GetParameters().Length).FirstOrDefault()
                rt = rt.BaseType
            End While
            If m Is Nothing Then Throw New XamlParseException(ctx.Source & ": handler " & methodName & " not found on " & root.GetType().Name)
            Dim args As Expression() = m.GetParameters().Select(Function(x, i) CType(Expression.Convert(ps(i), x.ParameterType), Expression)).ToArray()
            Dim body As Expression = Expression.Call(Expression.Constant(root), m, args)
            Return Expression.Lambda(handlerType, body, ps).Compile()
        End Function

        ''' <summary>{Binding Path} (read from the row item of a template) or plain text conversion.</summary>
        Private Shared Function ConvertMarkup(ByVal text As String, ByVal target As Type, ByVal ctx As Context) As Object
            If Not text.StartsWith("{") Then Return ConvertText(text, target, ctx)
            ' Only {Binding ...} is supported, and other markup extensions such as StaticResource
            ' throw here. In Silverlight they are supported.
            If Not (text.StartsWith("{Binding ") AndAlso text.EndsWith("}")) Then Throw New XamlParseException(ctx.Source & ": unsupported markup " & text)
            ' The binding is evaluated once, against the template's row item when the object is
            ' built. Silverlight instead attaches a live binding to the element's DataContext,
            ' which updates when the source changes.
            Dim v As Object = New Binding(text.Substring(9, text.Length - 10).Trim()).Evaluate(ctx.Item)
            If v Is Nothing OrElse target.IsInstanceOfType(v) Then Return v
            Return ConvertText(Convert.ToString(v, CultureInfo.InvariantCulture), target, ctx)
        End Function

        ''' <summary>Converts attribute text to the property type.</summary>
        Private Shared Function ConvertText(ByVal text As String, ByVal target As Type, ByVal ctx As Context) As Object
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            Dim s As String = text.Trim()
            If target Is GetType(String) OrElse target Is GetType(Object) Then Return text
            If target.IsEnum Then Return [Enum].Parse(target, s, True)
            If target Is GetType(Boolean) Then Return Boolean.Parse(s)
            If target Is GetType(Double) Then Return Double.Parse(s, inv)
            If target Is GetType(Integer) Then Return Integer.Parse(s, inv)
            If target Is GetType(Thickness) Then
                Dim v As Double() = Numbers(s)
                If v.Length = 1 Then Return New Thickness(v(0))
                Return New Thickness(v(0), v(1), v(2), v(3))
            End If
            If target Is GetType(Point) Then
                Dim v As Double() = Numbers(s)
                Return New Point(v(0), v(1))
            End If
            If target Is GetType(GridLength) Then
                If s = "Auto" Then Return GridLength.Auto
                ' Only a bare "*" counts as a star size. Silverlight also accepts weighted forms
                ' such as "2*", which here fall through to Double.Parse and fail.
                If s = "*" Then Return New GridLength(1, GridUnitType.Star)
                Return New GridLength(Double.Parse(s, inv))
            End If
            If target Is GetType(Brush) Then Return New SolidColorBrush(ParseColor(s, ctx))
            If target Is GetType(FontWeight) Then Return GetType(FontWeights).GetProperty(s).GetValue(Nothing)
            If target Is GetType(Geometry) Then Return New Geometry With {.Data = s}
            If target Is GetType(Type) Then Return ResolveType(XName.Get(s, PresentationNs), ctx)
            Throw New XamlParseException(ctx.Source & ": cannot convert """ & text & """ to " & target.Name)
        End Function

        Private Shared Function Numbers(ByVal s As String) As Double()
            Return s.Split({","c, " "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) Double.Parse(x, CultureInfo.InvariantCulture)).ToArray()
        End Function

        Private Shared Function ParseColor(ByVal s As String, ByVal ctx As Context) As Color
            If s.StartsWith("#") Then
                Dim h As String = s.Substring(1)
                If h.Length = 6 Then h = "FF" & h
                Dim v As UInteger = UInteger.Parse(h, NumberStyles.HexNumber)
                Return Color.FromArgb(CByte(v >> 24), CByte((v >> 16) And 255), CByte((v >> 8) And 255), CByte(v And 255))
            End If
            Dim c As Color? = Colors.FromName(s)
            If Not c.HasValue Then Throw New XamlParseException(ctx.Source & ": unknown colour " & s)
            Return c.Value
        End Function
    End Class

End Namespace
