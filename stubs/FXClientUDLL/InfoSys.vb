' Replacement for the vendor's FXClientUDLL: the InfoSys query objects (selects, expressions, operators, views)
' and their translation into one SQLite SELECT whose values are all parameters (@p0, @p1 ...).
Imports System.Globalization
Imports System.Text

Namespace FXClientUDLL.InfoSys

    Public Enum OperatorType
        equalTo
        Different
        le
        Substract
        Plus
        Multiply
    End Enum

    Public Enum basetype
        NumberT
        ISNumber
        ISBoolean
        [Double]
        [String]
    End Enum

    Public Enum DatabaseVersion
        SQLite
    End Enum

    ''' <summary>
    ''' Collects the parameters and the tables (and views) an SQL text refers to. A view's SQL (ISView.Generate) is
    ''' built while Outer is the builder of the query using the view, and adds its values to that query's parameters.
    ''' </summary>
    Public Class ISSqlBuilder
        Public ReadOnly Params As List(Of Object)
        <ThreadStatic> Friend Shared Outer As ISSqlBuilder
        Private ReadOnly Tables As New List(Of ISTable)
        Private ReadOnly Views As New List(Of ISView)

        Public Sub New()
            Params = New List(Of Object)
        End Sub

        Friend Sub New(ByVal params As List(Of Object))
            Me.Params = params
        End Sub

        Public Shared Function Q(ByVal name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function

        ''' <summary>A value (DBNull/Nothing, String, number, Boolean, Date) as a parameter.</summary>
        Public Function Value(ByVal v As Object) As String
            If TypeOf v Is Boolean Then v = If(CBool(v), 1L, 0L)
            If TypeOf v Is Date Then
                Dim d = CDate(v)
                v = If(d.TimeOfDay = TimeSpan.Zero, d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
            End If
            If v Is Nothing Then v = DBNull.Value
            Params.Add(v)
            Return "@p" & (Params.Count - 1).ToString()
        End Function

        Public Function Column(ByVal f As ISField) As String
            AddTable(f.Table)
            Return Q(f.Table.SqlAlias) & "." & Q(f.Name)
        End Function

        Public Function ViewColumn(ByVal f As ISViewField) As String
            If f.ParentView IsNot Nothing Then
                If Not Views.Contains(f.ParentView) Then Views.Add(f.ParentView)
                Return Q(f.ParentView.Alias) & "." & Q(f.Alias)
            End If
            Return Q(f.Alias)
        End Function

        Private Sub AddTable(ByVal t As ISTable)
            If t.JoinParent IsNot Nothing Then AddTable(t.JoinParent)
            For Each x In Tables
                If x.SqlAlias = t.SqlAlias Then Return
            Next
            Tables.Add(t)
        End Sub

        ''' <summary>FROM clause: the root tables, each navigation as a LEFT JOIN, views as sub-selects.</summary>
        Public Function From() As String
            Dim parts As New List(Of String)
            For Each t In Tables
                If t.JoinParent Is Nothing Then
                    Dim s = Q(t.TableName) & " AS " & Q(t.SqlAlias)
                    For Each j In Tables
                        If IsUnder(j, t) Then
                            s &= " LEFT JOIN " & Q(j.TableName) & " AS " & Q(j.SqlAlias) & " ON " & Q(j.SqlAlias) & "." & Q(j.JoinColumn) & " = " & Q(j.JoinParent.SqlAlias) & "." & Q(j.ParentColumn)
                        End If
                    Next
                    parts.Add(s)
                End If
            Next
            Dim prev = Outer
            Outer = Me
            Try
                For Each v In Views
                    parts.Add("(" & v.Generate(DatabaseVersion.SQLite) & ") AS " & Q(v.Alias))
                Next
            Finally
                Outer = prev
            End Try
            If parts.Count = 0 Then Return ""
            Return " FROM " & String.Join(", ", parts)
        End Function

        Private Shared Function IsUnder(ByVal t As ISTable, ByVal root As ISTable) As Boolean
            Dim p = t.JoinParent
            While p IsNot Nothing
                If p.JoinParent Is Nothing Then Return p.SqlAlias = root.SqlAlias
                p = p.JoinParent
            End While
            Return False
        End Function

        ''' <summary>The whole SELECT; where/orderBy/groupBy may be Nothing.</summary>
        Public Function SelectSql(ByVal sel As ISSelectArray, ByVal where As ISExpression, ByVal orderBy As ISExpressionArray, ByVal groupBy As ISExpressionArray) As String
            Dim cols As New List(Of String)
            For Each s In sel.Items
                cols.Add(s.Expression.ToSql(Me) & " AS " & Q(s.Alias))
            Next
            Dim w = ""
            If where IsNot Nothing Then w = " WHERE " & where.ToSql(Me)
            Dim g = ""
            If groupBy IsNot Nothing AndAlso groupBy.Items.Count > 0 Then g = " GROUP BY " & List(groupBy)
            Dim o = ""
            If orderBy IsNot Nothing AndAlso orderBy.Items.Count > 0 Then o = " ORDER BY " & List(orderBy)
            Return "SELECT " & String.Join(", ", cols) & From() & w & g & o
        End Function

        Private Function List(ByVal a As ISExpressionArray) As String
            Dim l As New List(Of String)
            For Each e In a.Items
                l.Add(e.ToSql(Me))
            Next
            Return String.Join(", ", l)
        End Function
    End Class

    ''' <summary>
    ''' An SQL expression: a field, a view field or a constant. The operator, CASE and aggregate classes inherit it.
    ''' </summary>
    Public Class ISExpression
        Private _field As ISField
        Private _viewField As ISViewField
        Private _value As Object = DBNull.Value
        Private _type As Type = GetType(String)
        ''' <summary>A bare string from the caller: its type follows the other side of an operator.</summary>
        Private _untyped As Boolean

        Protected Sub New()
        End Sub

        Public Sub New(ByVal f As ISField)
            _field = f
        End Sub

        Public Sub New(ByVal f As ISViewField)
            _viewField = f
        End Sub

        ''' <summary>A constant: "" = NULL; numbers and "true"/"false" by the given base type.</summary>
        Public Sub New(ByVal value As String, ByVal t As basetype, Optional ByVal b As Boolean = False)
            Select Case t
                Case basetype.ISBoolean
                    _type = GetType(Boolean)
                Case basetype.String
                    _type = GetType(String)
                Case Else
                    _type = GetType(Decimal)
            End Select
            If value IsNot Nothing AndAlso value <> "" Then _value = SocketManagedU.Wire.ConvertValue(value, _type)
        End Sub

        ''' <summary>A constant of any type (a Date gives 'yyyy-MM-dd'), or an ISField/ISViewField/ISExpression.</summary>
        Public Sub New(ByVal value As Object)
            If TypeOf value Is ISField Then
                _field = CType(value, ISField)
            ElseIf TypeOf value Is ISViewField Then
                _viewField = CType(value, ISViewField)
            ElseIf value Is Nothing OrElse value Is DBNull.Value Then
                _value = DBNull.Value
            Else
                _value = value
                _type = value.GetType()
                If TypeOf value Is String Then _untyped = True
                If TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Long Then _type = GetType(Long)
                If TypeOf value Is Double OrElse TypeOf value Is Single Then _type = GetType(Decimal)
            End If
        End Sub

        ''' <summary>Wraps an operand given as ISExpression, ISField, ISViewField or a plain value.</summary>
        Public Shared Function [From](ByVal o As Object) As ISExpression
            If TypeOf o Is ISExpression Then Return CType(o, ISExpression)
            Return New ISExpression(o)
        End Function

        ''' <summary>Type of the result column this expression gives.</summary>
        Public Overridable ReadOnly Property ResultType As Type
            Get
                If _field IsNot Nothing Then Return _field.DataType
                If _viewField IsNot Nothing Then Return _viewField.DataType
                Return _type
            End Get
        End Property

        Public Overridable Function ToSql(ByVal b As ISSqlBuilder) As String
            If _field IsNot Nothing Then Return b.Column(_field)
            If _viewField IsNot Nothing Then Return b.ViewColumn(_viewField)
            Return b.Value(_value)
        End Function

        ''' <summary>SQL of this expression when compared with / combined with something of type t.</summary>
        Public Function ToSqlAs(ByVal b As ISSqlBuilder, ByVal t As Type) As String
            If Not _untyped Then Return ToSql(b)
            Dim s = CStr(_value)
            Dim l = s.Trim().ToLowerInvariant()
            If l = "true" OrElse l = "false" Then Return b.Value(l = "true")
            If t Is GetType(Boolean) OrElse t Is GetType(Decimal) OrElse t Is GetType(Long) OrElse t Is GetType(Integer) Then
                Try
                    Return b.Value(SocketManagedU.Wire.ConvertValue(s, t))
                Catch ex As Exception
                End Try
            End If
            Return b.Value(s)
        End Function

        ''' <summary>True for a constant (not a field, view field or composed expression).</summary>
        Friend ReadOnly Property IsConstant As Boolean
            Get
                Return Me.GetType() Is GetType(ISExpression) AndAlso _field Is Nothing AndAlso _viewField Is Nothing
            End Get
        End Property

        Friend ReadOnly Property Untyped As Boolean
            Get
                Return _untyped
            End Get
        End Property
    End Class

    ''' <summary>left op right: =, &lt;&gt;, &lt;=, -, +, *. With dateOnly both sides are compared as dates.</summary>
    Public Class ISOperator
        Inherits ISExpression
        Public ReadOnly Left As ISExpression
        Public ReadOnly Right As ISExpression
        Public ReadOnly Op As OperatorType
        Public ReadOnly DateOnly As Boolean

        Public Sub New(ByVal left As Object, ByVal right As Object, Optional ByVal op As OperatorType = OperatorType.equalTo, Optional ByVal dateOnly As Boolean = False)
            Me.Left = ISExpression.From(left)
            Me.Right = ISExpression.From(right)
            Me.Op = op
            Me.DateOnly = dateOnly
        End Sub

        Public Overrides ReadOnly Property ResultType As Type
            Get
                Select Case Op
                    Case OperatorType.Substract, OperatorType.Plus, OperatorType.Multiply
                        Return GetType(Decimal)
                    Case Else
                        Return GetType(Boolean)
                End Select
            End Get
        End Property

        Public Overrides Function ToSql(ByVal b As ISSqlBuilder) As String
            Dim l = Left.ToSqlAs(b, If(Right.Untyped, GetType(String), Right.ResultType))
            Dim r = Right.ToSqlAs(b, If(Left.Untyped, GetType(String), Left.ResultType))
            If DateOnly Then
                l = "date(" & l & ")"
                r = "date(" & r & ")"
            End If
            Dim o As String
            Select Case Op
                Case OperatorType.Different : o = " <> "
                Case OperatorType.le : o = " <= "
                Case OperatorType.Substract : o = " - "
                Case OperatorType.Plus : o = " + "
                Case OperatorType.Multiply : o = " * "
                Case Else : o = " = "
            End Select
            Return "(" & l & o & r & ")"
        End Function
    End Class

    Public MustInherit Class ISConcat
        Inherits ISExpression
        Protected ReadOnly Items As New List(Of ISExpression)

        Public Sub Add(ByVal e As ISExpression)
            Items.Add(e)
        End Sub

        Public Overrides ReadOnly Property ResultType As Type
            Get
                Return GetType(Boolean)
            End Get
        End Property

        Protected Function Join(ByVal b As ISSqlBuilder, ByVal word As String, ByVal empty As String) As String
            If Items.Count = 0 Then Return empty
            Dim l As New List(Of String)
            For Each e In Items
                l.Add(e.ToSqlAs(b, GetType(Boolean)))
            Next
            Return "(" & String.Join(word, l) & ")"
        End Function
    End Class

    ''' <summary>All conditions hold (an empty list is true).</summary>
    Public Class ISConcatAnd
        Inherits ISConcat
        Public Sub New()
        End Sub
        Public Overrides Function ToSql(ByVal b As ISSqlBuilder) As String
            Return Join(b, " AND ", "1")
        End Function
    End Class

    ''' <summary>Any condition holds (an empty list is false).</summary>
    Public Class ISConcatOr
        Inherits ISConcat
        Public Sub New()
        End Sub
        Public Overrides Function ToSql(ByVal b As ISSqlBuilder) As String
            Return Join(b, " OR ", "0")
        End Function
    End Class

    ''' <summary>CASE WHEN cond THEN a ELSE b END.</summary>
    Public Class ISIIF
        Inherits ISExpression
        Public ReadOnly Condition, A, B As ISExpression

        Public Sub New(ByVal cond As Object, ByVal a As Object, ByVal b As Object)
            Condition = ISExpression.From(cond)
            Me.A = ISExpression.From(a)
            Me.B = ISExpression.From(b)
        End Sub

        Public Overrides ReadOnly Property ResultType As Type
            Get
                If A.IsConstant AndAlso Not B.IsConstant Then Return B.ResultType
                Return A.ResultType
            End Get
        End Property

        Public Overrides Function ToSql(ByVal bld As ISSqlBuilder) As String
            Return "(CASE WHEN " & Condition.ToSqlAs(bld, GetType(Boolean)) & " THEN " & A.ToSqlAs(bld, B.ResultType) & " ELSE " & B.ToSqlAs(bld, A.ResultType) & " END)"
        End Function
    End Class

    ''' <summary>An SQL function of one argument (SUM, MIN, ABS).</summary>
    Public Class ISFunction
        Inherits ISExpression
        Public ReadOnly Name As String
        Public ReadOnly Argument As ISExpression

        Public Sub New(ByVal name As String, ByVal e As Object)
            Me.Name = name
            Argument = ISExpression.From(e)
        End Sub

        Public Overrides ReadOnly Property ResultType As Type
            Get
                Dim t = Argument.ResultType
                If Name = "SUM" AndAlso (t Is GetType(Long) OrElse t Is GetType(Integer) OrElse t Is GetType(Boolean)) Then Return GetType(Decimal)
                Return t
            End Get
        End Property

        Public Overrides Function ToSql(ByVal b As ISSqlBuilder) As String
            Return Name & "(" & Argument.ToSql(b) & ")"
        End Function
    End Class

    Public Class ISSum
        Inherits ISFunction
        Public Sub New(ByVal e As ISExpression)
            MyBase.New("SUM", e)
        End Sub
    End Class

    Public Class ISMin
        Inherits ISFunction
        Public Sub New(ByVal e As ISExpression)
            MyBase.New("MIN", e)
        End Sub
    End Class

    ''' <summary>Short forms used by the statement queries.</summary>
    Public NotInheritable Class ISFastExp
        Public Shared Function ISIIfex(ByVal cond As Object, ByVal a As Object, ByVal b As Object) As ISExpression
            Return New ISIIF(cond, a, b)
        End Function
        Public Shared Function ISSumEx(ByVal x As Object) As ISExpression
            Return New ISFunction("SUM", x)
        End Function
        Public Shared Function ISAbsEx(ByVal x As Object) As ISExpression
            Return New ISFunction("ABS", x)
        End Function
        Public Shared Function Minus(ByVal a As Object, ByVal b As Object) As ISExpression
            Return New ISOperator(a, b, OperatorType.Substract)
        End Function
        Public Shared Function Times(ByVal a As Object, ByVal b As Object) As ISExpression
            Return New ISOperator(a, b, OperatorType.Multiply)
        End Function
        Public Shared Function Equal(ByVal f As Object, ByVal s As Object) As ISExpression
            Return New ISOperator(f, s, OperatorType.equalTo)
        End Function
    End Class

    ''' <summary>One result column: an expression under an alias (the column name) with a caption.</summary>
    Public Class ISSelect
        Public Expression As ISExpression
        Public [Alias] As String
        Public Caption As String

        Public Sub New(ByVal e As ISExpression, ByVal aliasName As String, Optional ByVal caption As String = "")
            Expression = e
            [Alias] = aliasName
            Me.Caption = If(caption = "", aliasName, caption)
        End Sub
    End Class

    Public Class ISSelectArray
        Public ReadOnly Items As New List(Of ISSelect)

        Public Sub New()
        End Sub

        Public Sub Add(ByVal f As ISField)
            Items.Add(New ISSelect(New ISExpression(f), f.Alias, f.Caption))
        End Sub

        Public Sub Add(ByVal s As ISSelect)
            Items.Add(s)
        End Sub

        Private Function IndexOf(ByVal aliasName As String) As Integer
            For i = 0 To Items.Count - 1
                If String.Equals(Items(i).Alias, aliasName, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Sub Remove(ByVal aliasName As String)
            Dim i = IndexOf(aliasName)
            If i >= 0 Then Items.RemoveAt(i)
        End Sub

        ''' <summary>Puts s in the place of the column named aliasName.</summary>
        Public Sub Replace(ByVal aliasName As String, ByVal s As ISSelect)
            Dim i = IndexOf(aliasName)
            If i >= 0 Then Items(i) = s
        End Sub

        Public Function elements(ByVal aliasName As String) As ISSelect
            Dim i = IndexOf(aliasName)
            If i < 0 Then Return Nothing
            Return Items(i)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>Alias and caption of each column, in order.</summary>
        Public Function GenerateTableStyles() As Object
            Dim l As New List(Of KeyValuePair(Of String, String))
            For Each s In Items
                l.Add(New KeyValuePair(Of String, String)(s.Alias, s.Caption))
            Next
            Return l
        End Function
    End Class

    Public Class ISExpressionArray
        Public ReadOnly Items As New List(Of ISExpression)

        Public Sub New()
        End Sub

        Public Sub Add(ByVal e As Object)
            Items.Add(ISExpression.From(e))
        End Sub
    End Class

    ''' <summary>A column of a view or union, referred to as "view alias"."column alias".</summary>
    Public Class ISViewField
        Public [Alias] As String
        Public Caption As String
        Public DataType As Type
        Public ParentView As ISView
    End Class

    ''' <summary>Fields of a view; elements(i) counts from 1.</summary>
    Public Class ISViewFieldArray
        Public ReadOnly Items As New List(Of ISViewField)

        Public Sub Add(ByVal f As ISViewField)
            Items.Add(f)
        End Sub

        Public Function elements(ByVal i As Integer) As ISViewField
            Return Items(i - 1)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    ''' <summary>A named sub-select (select, where, order, group); Generate gives its SQL, its values as parameters of the query using the view.</summary>
    Public Class ISView
        Public [Alias] As String
        Public ViewFields As New ISViewFieldArray
        Protected Selects As ISSelectArray
        Protected Where As ISExpression
        Protected OrderBy As ISExpressionArray
        Protected GroupBy As ISExpressionArray

        Public Sub New(ByVal name As String)
            [Alias] = name
        End Sub

        Public Sub New(ByVal name As String, ByVal sel As ISSelectArray, ByVal where As Object, ByVal orderBy As Object, ByVal groupBy As Object, ByVal b As Boolean)
            [Alias] = name
            Selects = sel
            Me.Where = CType(where, ISExpression)
            Me.OrderBy = CType(orderBy, ISExpressionArray)
            Me.GroupBy = CType(groupBy, ISExpressionArray)
            ViewFields = FieldsOf(sel, Me)
        End Sub

        Friend Shared Function FieldsOf(ByVal sel As ISSelectArray, ByVal parent As ISView) As ISViewFieldArray
            Dim a As New ISViewFieldArray
            For Each s In sel.Items
                a.Add(New ISViewField With {.Alias = s.Alias, .Caption = s.Caption, .DataType = s.Expression.ResultType, .ParentView = parent})
            Next
            Return a
        End Function

        Public Overridable Function Generate(ByVal v As DatabaseVersion) As String
            Dim b As New ISSqlBuilder(If(ISSqlBuilder.Outer Is Nothing, New List(Of Object), ISSqlBuilder.Outer.Params))
            Return b.SelectSql(Selects, Where, OrderBy, GroupBy)
        End Function
    End Class

    ''' <summary>UNION ALL of views with the same column layout; its fields are those of the first view.</summary>
    Public Class ISUnion
        Inherits ISView
        Private ReadOnly Parts As New List(Of ISView)

        Public Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Sub Add(ByVal v As ISView)
            Parts.Add(v)
            If Parts.Count = 1 Then
                ViewFields = New ISViewFieldArray
                For Each f In v.ViewFields.Items
                    ViewFields.Add(New ISViewField With {.Alias = f.Alias, .Caption = f.Caption, .DataType = f.DataType, .ParentView = Me})
                Next
            End If
        End Sub

        Public Overrides Function Generate(ByVal v As DatabaseVersion) As String
            Dim l As New List(Of String)
            For Each p In Parts
                l.Add(p.Generate(v))
            Next
            Return String.Join(" UNION ALL ", l)
        End Function
    End Class

    ''' <summary>List of errors (message, code), counted from 1.</summary>
    Public Class ISError
        Private ReadOnly Messages As New List(Of String)
        Private ReadOnly Codes As New List(Of Integer)

        Public Sub Add(ByVal message As String, ByVal code As Integer)
            Messages.Add(message)
            Codes.Add(code)
        End Sub

        Public ReadOnly Property Size As Integer
            Get
                Return Messages.Count
            End Get
        End Property

        Public Function ErrorMessage(ByVal i As Integer) As String
            Return Messages(i - 1)
        End Function

        Public Function ErrorCode(ByVal i As Integer) As Integer
            Return Codes(i - 1)
        End Function

        Public Function ToUserMessage(ByVal message As String, ByVal code As Integer) As String
            Return message & " (" & code.ToString() & ")"
        End Function

        ''' <summary>Shows each error in a message box; True when there was any.</summary>
        Public Function ListError() As Boolean
            For i = 1 To Size
                System.Windows.MessageBox.Show(ToUserMessage(ErrorMessage(i), ErrorCode(i)))
            Next
            Return Size > 0
        End Function
    End Class

End Namespace
