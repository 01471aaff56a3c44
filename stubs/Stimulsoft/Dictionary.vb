' Stand-in for Stimulsoft Reports: the report dictionary (business objects bound by name to the objects
' handed to RegBusinessObject), the decimal-sum aggregate, the GetValue event and the printer settings.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Reflection

Namespace Stimulsoft.Report.Dictionary
    Public Class StiDictionary
        Public ReadOnly Property BusinessObjects As New List(Of StiBusinessObject)
    End Class

    Public Class StiDataColumn
        Friend ReadOnly NameInSource, ColumnName As String

        Public Sub New(ByVal nameInSource As String, ByVal name As String, ByVal [alias] As String, ByVal type As Type)
            Me.NameInSource = nameInSource
            ColumnName = name
        End Sub
    End Class

    ''' <summary>
    ''' A business object of the report. A root object is bound to the object registered under its name;
    ''' a child object's rows are the items of the same-named property of its parent's current element.
    ''' Me(column) reads the current row's property named by the column.
    ''' </summary>
    Public Class StiBusinessObject
        Friend ReadOnly ObjectName, ObjectGuid As String
        Friend Current As Object

        Public Sub New(ByVal category As String, ByVal name As String, ByVal [alias] As String, ByVal guid As String)
            ObjectName = name
            ObjectGuid = guid
        End Sub

        Public ReadOnly Property Columns As New List(Of StiDataColumn)
        Public ReadOnly Property BusinessObjects As New List(Of StiBusinessObject)

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim source As String = name
                For Each c As StiDataColumn In Columns
                    If c.ColumnName = name Then source = c.NameInSource
                Next
                Return ReadMember(Current, source)
            End Get
        End Property

        Friend Shared Function ReadMember(ByVal obj As Object, ByVal name As String) As Object
            If obj Is Nothing Then Return Nothing
            Dim p As PropertyInfo = obj.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return p.GetValue(obj, Nothing)
            Dim f As FieldInfo = obj.GetType().GetField(name, BindingFlags.Public Or BindingFlags.Instance)
            If f IsNot Nothing Then Return f.GetValue(obj)
            Return Nothing
        End Function

        ''' <summary>The rows of a value: the items of a list, or the value itself.</summary>
        Friend Shared Function RowsOf(ByVal value As Object) As List(Of Object)
            Dim rows As New List(Of Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return rows
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then
                For Each item As Object In CType(value, IEnumerable)
                    rows.Add(item)
                Next
            Else
                rows.Add(value)
            End If
            Return rows
        End Function
    End Class

    Public Class StiSumDecimalFunctionService
        Private sum As Decimal

        Public Sub Init()
            sum = 0D
        End Sub

        Public Sub CalcItem(ByVal value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return
            sum += CDec(StiReport.ChangeType(value, GetType(Decimal), True))
        End Sub

        Public Function GetValue() As Object
            Return sum
        End Function
    End Class
End Namespace

Namespace Stimulsoft.Report.Events
    Public Delegate Sub StiGetValueEventHandler(ByVal sender As Object, ByVal e As StiGetValueEventArgs)

    Public Class StiGetValueEventArgs
        Inherits EventArgs

        Public Property Value As Object
        ''' <summary>Keep the value as a placeholder until SetText gives the final text (page counts, totals).</summary>
        Public Property StoreToPrinted As Boolean
    End Class
End Namespace

Namespace Stimulsoft.Report.Print
    Public Class StiPrinterSettings
    End Class
End Namespace

Namespace Stimulsoft.Report.Engine
    Public Enum StiEngineVersion
        EngineV2 = 2
    End Enum
End Namespace
