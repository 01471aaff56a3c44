' Replacement for the Silverlight DataTable library (namespace Silverlight): DataTable, DataRow,
' DataColumn, their collections, DataRowState and Connector, handing the work on to System.Data.
Imports System.Collections
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.CompilerServices

Namespace Silverlight

    Public Enum DataRowState
        Detached = 1
        Unchanged = 2
        Added = 4
        Deleted = 8
        Modified = 16
    End Enum

    ''' <summary>Binding context handed to GetBindableData; one may serve several tables.</summary>
    Public Class Connector
    End Class

    Public Class DataColumn
        Friend Inner As System.Data.DataColumn

        Public Sub New(ByVal columnName As String, ByVal dataType As Type)
            Inner = New System.Data.DataColumn(columnName, dataType)
        End Sub

        Friend Sub New(ByVal c As System.Data.DataColumn)
            Inner = c
        End Sub

        Public Property ColumnName() As String
            Get
                Return Inner.ColumnName
            End Get
            Set(ByVal value As String)
                Inner.ColumnName = value
            End Set
        End Property

        Public ReadOnly Property DataType() As Type
            Get
                Return Inner.DataType
            End Get
        End Property

        Public ReadOnly Property Ordinal() As Integer
            Get
                Return Inner.Ordinal
            End Get
        End Property
    End Class

    Public Class DataColumnCollection
        Implements IEnumerable
        Private ReadOnly T As DataTable

        Friend Sub New(ByVal table As DataTable)
            T = table
        End Sub

        ''' <summary>Adds the column; a name already in the table (any case) throws.</summary>
        Public Sub Add(ByVal column As DataColumn)
            CheckNew(column.ColumnName)
            T.Inner.Columns.Add(column.Inner)
        End Sub

        Public Function Add(ByVal columnName As String, ByVal dataType As Type) As DataColumn
            CheckNew(columnName)
            Return New DataColumn(T.Inner.Columns.Add(columnName, dataType))
        End Function

        Private Sub CheckNew(ByVal columnName As String)
            For Each c As System.Data.DataColumn In T.Inner.Columns
                If String.Equals(c.ColumnName, columnName, StringComparison.OrdinalIgnoreCase) Then
                    Throw New System.Data.DuplicateNameException("A column named '" & columnName & "' already belongs to this DataTable.")
                End If
            Next
        End Sub

        Public Sub Remove(ByVal columnName As String)
            T.Inner.Columns.Remove(columnName)
        End Sub

        Public Sub Remove(ByVal column As DataColumn)
            T.Inner.Columns.Remove(column.Inner)
        End Sub

        Public Function Contains(ByVal columnName As String) As Boolean
            Return T.Inner.Columns.Contains(columnName)
        End Function

        Public Function IndexOf(ByVal columnName As String) As Integer
            Return T.Inner.Columns.IndexOf(columnName)
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return T.Inner.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataColumn
            Get
                Return New DataColumn(T.Inner.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As DataColumn
            Get
                Dim c As System.Data.DataColumn = T.Inner.Columns(name)
                If c Is Nothing Then Return Nothing
                Return New DataColumn(c)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of DataColumn)
            For Each c As System.Data.DataColumn In T.Inner.Columns
                l.Add(New DataColumn(c))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

    Public Class DataRowCollection
        Implements IEnumerable
        Private ReadOnly T As DataTable

        Friend Sub New(ByVal table As DataTable)
            T = table
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return T.Inner.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataRow
            Get
                Return T.Wrap(T.Inner.Rows(index))
            End Get
        End Property

        Public Sub Add(ByVal row As DataRow)
            T.Inner.Rows.Add(row.Inner)
        End Sub

        ''' <summary>Takes the row out of the table at once (no Deleted state).</summary>
        Public Sub Remove(ByVal row As DataRow)
            T.Forget(row.Inner)
            T.Inner.Rows.Remove(row.Inner)
        End Sub

        Public Sub RemoveAt(ByVal index As Integer)
            Remove(Item(index))
        End Sub

        Public Function IndexOf(ByVal row As DataRow) As Integer
            If row Is Nothing Then Return -1
            Return T.Inner.Rows.IndexOf(row.Inner)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of DataRow)
            For Each r As System.Data.DataRow In T.Inner.Rows
                l.Add(T.Wrap(r))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

    Public Class DataRow
        Friend ReadOnly Inner As System.Data.DataRow
        Private ReadOnly T As DataTable

        Friend Sub New(ByVal table As DataTable, ByVal r As System.Data.DataRow)
            T = table
            Inner = r
        End Sub

        Public ReadOnly Property Table() As DataTable
            Get
                Return T
            End Get
        End Property

        Public ReadOnly Property RowState() As DataRowState
            Get
                Return CType(CInt(Inner.RowState), DataRowState)
            End Get
        End Property

        Default Public Property Item(ByVal columnName As String) As Object
            Get
                Return ReadCell(Inner.Table.Columns(columnName), columnName)
            End Get
            Set(ByVal value As Object)
                WriteCell(Inner.Table.Columns(columnName), columnName, value)
            End Set
        End Property

        Default Public Property Item(ByVal columnIndex As Integer) As Object
            Get
                Return ReadCell(Inner.Table.Columns(columnIndex), CStr(columnIndex))
            End Get
            Set(ByVal value As Object)
                WriteCell(Inner.Table.Columns(columnIndex), CStr(columnIndex), value)
            End Set
        End Property

        Public Property ItemArray() As Object()
            Get
                Dim n As Integer = Inner.Table.Columns.Count
                Dim a(n - 1) As Object
                For i As Integer = 0 To n - 1
                    a(i) = Item(i)
                Next
                Return a
            End Get
            Set(ByVal value As Object())
                For i As Integer = 0 To Math.Min(value.Length, Inner.Table.Columns.Count) - 1
                    Item(i) = value(i)
                Next
            End Set
        End Property

        ''' <summary>Marks the row Deleted (it stays in Rows until AcceptChanges); an Added row leaves at once.</summary>
        Public Sub Delete()
            Inner.Delete()
        End Sub

        Public Sub AcceptChanges()
            Inner.AcceptChanges()
        End Sub

        Private Function ReadCell(ByVal c As System.Data.DataColumn, ByVal name As String) As Object
            If c Is Nothing Then Throw New ArgumentException("Column '" & name & "' does not belong to table " & Inner.Table.TableName & ".")
            If Inner.RowState = System.Data.DataRowState.Deleted Then Return Inner(c, System.Data.DataRowVersion.Original)
            Return Inner(c)
        End Function

        Private Sub WriteCell(ByVal c As System.Data.DataColumn, ByVal name As String, ByVal value As Object)
            If c Is Nothing Then Throw New ArgumentException("Column '" & name & "' does not belong to table " & Inner.Table.TableName & ".")
            Inner(c) = ToColumnType(value, c.DataType)
        End Sub

        ''' <summary>Converts a value the way an Option Strict Off assignment would; Nothing and "" in a non-text column are DBNull.</summary>
        Friend Shared Function ToColumnType(ByVal value As Object, ByVal t As Type) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return DBNull.Value
            If t Is GetType(Object) OrElse t.IsInstanceOfType(value) Then Return value
            If TypeOf value Is String AndAlso t IsNot GetType(String) AndAlso CStr(value).Trim() = "" Then Return DBNull.Value
            Return Conversions.ChangeType(value, t)
        End Function
    End Class

    Public Class DataTable
        Friend ReadOnly Inner As System.Data.DataTable
        Private ReadOnly Wrappers As New Dictionary(Of System.Data.DataRow, DataRow)
        Private ReadOnly RowsC As DataRowCollection
        Private ReadOnly ColumnsC As DataColumnCollection

        Public Sub New()
            Me.New(New System.Data.DataTable())
        End Sub

        Public Sub New(ByVal tableName As String)
            Me.New(New System.Data.DataTable(tableName))
        End Sub

        Private Sub New(ByVal t As System.Data.DataTable)
            Inner = t
            Inner.CaseSensitive = False
            RowsC = New DataRowCollection(Me)
            ColumnsC = New DataColumnCollection(Me)
        End Sub

        Public Property TableName() As String
            Get
                Return Inner.TableName
            End Get
            Set(ByVal value As String)
                Inner.TableName = value
            End Set
        End Property

        Public ReadOnly Property Rows() As DataRowCollection
            Get
                Return RowsC
            End Get
        End Property

        Public ReadOnly Property Columns() As DataColumnCollection
            Get
                Return ColumnsC
            End Get
        End Property

        Public Function NewRow() As DataRow
            Return Wrap(Inner.NewRow())
        End Function

        ''' <summary>Schema and rows (row states kept).</summary>
        Public Function Copy() As DataTable
            Return New DataTable(Inner.Copy())
        End Function

        ''' <summary>Schema only.</summary>
        Public Function Clone() As DataTable
            Return New DataTable(Inner.Clone())
        End Function

        ''' <summary>Every row becomes Unchanged; rows marked Deleted leave the table.</summary>
        Public Sub AcceptChanges()
            For Each r As System.Data.DataRow In Inner.Rows
                If r.RowState = System.Data.DataRowState.Deleted Then Forget(r)
            Next
            Inner.AcceptChanges()
        End Sub

        ''' <summary>Restores rows marked Deleted and changed values; rows added since the last AcceptChanges leave.</summary>
        Public Sub RejectChanges()
            For Each r As System.Data.DataRow In Inner.Rows
                If r.RowState = System.Data.DataRowState.Added Then Forget(r)
            Next
            Inner.RejectChanges()
        End Sub

        ''' <summary>One item per current row (System.Data.DataRowView), each column readable by name through TypeDescriptor.</summary>
        Public Function GetBindableData(ByVal connector As Connector) As IEnumerable
            Return Inner.DefaultView
        End Function

        Friend Function Wrap(ByVal r As System.Data.DataRow) As DataRow
            Dim w As DataRow = Nothing
            If Not Wrappers.TryGetValue(r, w) Then
                w = New DataRow(Me, r)
                Wrappers(r) = w
            End If
            Return w
        End Function

        Friend Sub Forget(ByVal r As System.Data.DataRow)
            Wrappers.Remove(r)
        End Sub
    End Class

End Namespace
