' Replacement for the vendor's FXClientUDLL: the wire codec shared by this library and the server stand-in.
'
' One JSON object per line (UTF-8), every frame {"T":"<type>", ...}. Public API of module SocketManagedU.Wire:
'   Write(w As TextWriter, frame As Object)        writes one line and flushes (thread-safe per writer). frame is a
'                                                  JsonObject (e.g. from the *Frame builders below) or a message
'                                                  object (any FXMessageG class, SystemMessageGroup.CorrectVersion):
'                                                  T = class name, members = its public fields (enums as integers,
'                                                  DataTable as a table object, String() as an array).
'   Read(r As TextReader) As JsonObject            next frame, Nothing at end of stream.
'   Kind(frame) As String                          the frame's "T".
'   ToMessage(frame) As Object                     the message object for T, or Nothing if T is not a message class
'                                                  (Table, RowInsert, RowUpdate, RowDelete, Query, QueryResult).
'   TableFrame(name, table)                        {"T":"Table","Name":..,"Columns":[[name,type],..],"Rows":[[..],..]}
'   RowInsertFrame(name, values())                 {"T":"RowInsert","Table":..,"Row":[..]}  (table column order)
'   RowUpdateFrame(name, key, keyValue, values)    {"T":"RowUpdate","Table":..,"Key":..,"KeyValue":..,"Values":{col:v}}
'   RowDeleteFrame(name, key, keyValue)            {"T":"RowDelete","Table":..,"Key":..,"KeyValue":..}
'   QueryFrame(id, sql, params)                    {"T":"Query","Id":n,"Sql":..,"Params":[..]}  (@p0, @p1 ...)
'   QueryResultFrame(id, table, errorText)         {"T":"QueryResult","Id":n,"Table":{..}|null,"Error":null|text}
'   TableToJson(table) / JsonToTable(node)         table object <-> Silverlight.DataTable (rows arrive Unchanged)
'   Values(frame, member) As Object()              a JSON array member as plain values (e.g. Params, Row)
'   ToJson(value) / FromJson(node)                 plain value <-> JSON: null = DBNull, String, Long, Decimal, Boolean,
'                                                  Date as "yyyy-MM-ddTHH:mm:ss"
'   ConvertValue(value, type) As Object            converts a plain/SQLite value (Long, Double, String ...) to a column
'                                                  type: Boolean from 0/1/"true", Date from 'yyyy-MM-dd[ HH:mm:ss]'
'   TypeName(type) / TypeFromName(name)            String, Decimal, Int32, Int64, Boolean, DateTime
Imports System.Collections
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports Silverlight

Namespace SocketManagedU

    Public Module Wire
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private ReadOnly DateFormats As String() = {"yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm"}
        Private MessageTypes As Dictionary(Of String, Type)

#Region "Frames"
        Public Sub Write(ByVal w As TextWriter, ByVal frame As Object)
            Dim o As JsonObject = TryCast(frame, JsonObject)
            If o Is Nothing Then o = MessageToFrame(frame)
            Dim line = o.ToJsonString()
            SyncLock w
                w.Write(line & vbLf)
                w.Flush()
            End SyncLock
        End Sub

        Public Function Read(ByVal r As TextReader) As JsonObject
            Do
                Dim line = r.ReadLine()
                If line Is Nothing Then Return Nothing
                If line.Trim() <> "" Then Return JsonNode.Parse(line).AsObject()
            Loop
        End Function

        Public Function Kind(ByVal frame As JsonObject) As String
            Dim n As JsonNode = Nothing
            If frame.TryGetPropertyValue("T", n) AndAlso n IsNot Nothing Then Return n.GetValue(Of String)()
            Return ""
        End Function

        Private Function NewFrame(ByVal t As String) As JsonObject
            Dim o As New JsonObject
            o("T") = t
            Return o
        End Function

        Public Function TableFrame(ByVal name As String, ByVal table As DataTable) As JsonObject
            Dim o = NewFrame("Table")
            o("Name") = name
            Dim t = TableToJson(table)
            o("Columns") = t("Columns").DeepClone()
            o("Rows") = t("Rows").DeepClone()
            Return o
        End Function

        Public Function RowInsertFrame(ByVal name As String, ByVal values As Object()) As JsonObject
            Dim o = NewFrame("RowInsert")
            o("Table") = name
            o("Row") = ToJson(values)
            Return o
        End Function

        Public Function RowUpdateFrame(ByVal name As String, ByVal key As String, ByVal keyValue As Object, ByVal values As IDictionary(Of String, Object)) As JsonObject
            Dim o = NewFrame("RowUpdate")
            o("Table") = name
            o("Key") = key
            o("KeyValue") = ToJson(keyValue)
            Dim v As New JsonObject
            For Each kv In values
                v(kv.Key) = ToJson(kv.Value)
            Next
            o("Values") = v
            Return o
        End Function

        Public Function RowDeleteFrame(ByVal name As String, ByVal key As String, ByVal keyValue As Object) As JsonObject
            Dim o = NewFrame("RowDelete")
            o("Table") = name
            o("Key") = key
            o("KeyValue") = ToJson(keyValue)
            Return o
        End Function

        Public Function QueryFrame(ByVal id As Integer, ByVal sql As String, ByVal params As IList(Of Object)) As JsonObject
            Dim o = NewFrame("Query")
            o("Id") = id
            o("Sql") = sql
            Dim a As New JsonArray
            For Each p In params
                a.Add(ToJson(p))
            Next
            o("Params") = a
            Return o
        End Function

        Public Function QueryResultFrame(ByVal id As Integer, ByVal table As DataTable, ByVal errorText As String) As JsonObject
            Dim o = NewFrame("QueryResult")
            o("Id") = id
            o("Table") = If(table Is Nothing, Nothing, TableToJson(table))
            o("Error") = errorText
            Return o
        End Function

        Public Function Values(ByVal frame As JsonObject, ByVal member As String) As Object()
            Dim r = FromJson(frame(member))
            If TypeOf r Is Object() Then Return CType(r, Object())
            Return New Object() {}
        End Function
#End Region

#Region "Tables"
        Public Function TableToJson(ByVal table As DataTable) As JsonObject
            Dim o As New JsonObject
            Dim cols As New JsonArray
            For i = 0 To table.Columns.Count - 1
                cols.Add(New JsonArray(JsonValue.Create(table.Columns(i).ColumnName), JsonValue.Create(TypeName(table.Columns(i).DataType))))
            Next
            o("Columns") = cols
            Dim rows As New JsonArray
            For i = 0 To table.Rows.Count - 1
                Dim r = table.Rows(i)
                If r.RowState <> DataRowState.Deleted Then rows.Add(ToJson(r.ItemArray))
            Next
            o("Rows") = rows
            Return o
        End Function

        ''' <summary>Builds a DataTable from a table object; Nothing for JSON null.</summary>
        Public Function JsonToTable(ByVal node As JsonNode) As DataTable
            If node Is Nothing Then Return Nothing
            Dim o = node.AsObject()
            Dim dt As New DataTable
            Dim types As New List(Of Type)
            For Each c In o("Columns").AsArray()
                Dim t = TypeFromName(c(1).GetValue(Of String)())
                dt.Columns.Add(c(0).GetValue(Of String)(), t)
                types.Add(t)
            Next
            For Each rn In o("Rows").AsArray()
                Dim a = rn.AsArray()
                Dim r = dt.NewRow()
                For i = 0 To Math.Min(a.Count, types.Count) - 1
                    r(i) = ConvertValue(FromJson(a(i)), types(i))
                Next
                dt.Rows.Add(r)
            Next
            dt.AcceptChanges()
            Return dt
        End Function

        Public Function TypeName(ByVal t As Type) As String
            If t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) Then Return "Decimal"
            If t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then Return "Int32"
            If t Is GetType(Long) Then Return "Int64"
            If t Is GetType(Boolean) Then Return "Boolean"
            If t Is GetType(Date) Then Return "DateTime"
            Return "String"
        End Function

        Public Function TypeFromName(ByVal name As String) As Type
            Select Case name
                Case "Decimal" : Return GetType(Decimal)
                Case "Int32" : Return GetType(Integer)
                Case "Int64" : Return GetType(Long)
                Case "Boolean" : Return GetType(Boolean)
                Case "DateTime" : Return GetType(Date)
                Case Else : Return GetType(String)
            End Select
        End Function
#End Region

#Region "Values"
        Public Function ToJson(ByVal v As Object) As JsonNode
            If v Is Nothing OrElse v Is DBNull.Value Then Return Nothing
            If TypeOf v Is String Then Return JsonValue.Create(CStr(v))
            If TypeOf v Is Boolean Then Return JsonValue.Create(CBool(v))
            If TypeOf v Is Date Then Return JsonValue.Create(CDate(v).ToString("yyyy-MM-ddTHH:mm:ss", Inv))
            If TypeOf v Is [Enum] Then Return JsonValue.Create(Convert.ToInt64(v))
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return JsonValue.Create(Convert.ToDecimal(v))
            If TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return JsonValue.Create(Convert.ToInt64(v))
            If TypeOf v Is DataTable Then Return TableToJson(CType(v, DataTable))
            If TypeOf v Is IEnumerable AndAlso Not TypeOf v Is String Then
                Dim a As New JsonArray
                For Each x In CType(v, IEnumerable)
                    a.Add(ToJson(x))
                Next
                Return a
            End If
            Return JsonValue.Create(Convert.ToString(v, Inv))
        End Function

        ''' <summary>DBNull, String, Long, Decimal, Boolean, Object() (array) or the JsonObject itself.</summary>
        Public Function FromJson(ByVal node As JsonNode) As Object
            If node Is Nothing Then Return DBNull.Value
            If TypeOf node Is JsonArray Then
                Dim a = node.AsArray()
                Dim r(a.Count - 1) As Object
                For i = 0 To a.Count - 1
                    r(i) = FromJson(a(i))
                Next
                Return r
            End If
            If TypeOf node Is JsonObject Then Return node
            Dim v = node.AsValue()
            Dim e As JsonElement
            If v.TryGetValue(Of JsonElement)(e) Then
                Select Case e.ValueKind
                    Case JsonValueKind.String : Return e.GetString()
                    Case JsonValueKind.True : Return True
                    Case JsonValueKind.False : Return False
                    Case JsonValueKind.Null : Return DBNull.Value
                    Case JsonValueKind.Number
                        Dim l As Long
                        If e.TryGetInt64(l) Then Return l
                        Return e.GetDecimal()
                End Select
                Return e.ToString()
            End If
            Return v.ToJsonString()
        End Function

        Public Function ConvertValue(ByVal v As Object, ByVal t As Type) As Object
            If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
            If t Is Nothing OrElse t Is GetType(Object) Then Return v
            If t Is GetType(String) Then
                If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Inv)
                Return Convert.ToString(v, Inv)
            End If
            If TypeOf v Is String Then
                Dim s = CStr(v).Trim()
                If s = "" Then Return DBNull.Value
                If t Is GetType(Date) Then Return Date.ParseExact(s, DateFormats, Inv, DateTimeStyles.None)
                If t Is GetType(Boolean) Then
                    Dim b As Boolean
                    If Boolean.TryParse(s, b) Then Return b
                    Return Decimal.Parse(s, NumberStyles.Float, Inv) <> 0
                End If
                v = Decimal.Parse(s, NumberStyles.Float, Inv)
            End If
            If t Is GetType(Boolean) Then
                If TypeOf v Is Boolean Then Return v
                Return Convert.ToDecimal(v) <> 0
            End If
            If TypeOf v Is Boolean Then v = If(CBool(v), 1, 0)
            If t Is GetType(Decimal) Then Return Convert.ToDecimal(v)
            If t Is GetType(Long) Then Return Convert.ToInt64(v)
            If t Is GetType(Integer) Then Return Convert.ToInt32(v)
            If t Is GetType(Date) Then Return Convert.ToDateTime(v)
            Return Convert.ChangeType(v, t, Inv)
        End Function
#End Region

#Region "Messages"
        ''' <summary>Message classes by name: FXClientUDLL.FXMessageG.* and SocketManagedU.SystemMessageGroup.*.</summary>
        Private Function MessageType(ByVal name As String) As Type
            If MessageTypes Is Nothing Then
                Dim d As New Dictionary(Of String, Type)
                For Each t In GetType(Wire).Assembly.GetTypes()
                    If t.IsClass AndAlso Not t.IsAbstract AndAlso (t.Namespace = "FXClientUDLL.FXMessageG" OrElse t.DeclaringType Is GetType(SystemMessageGroup)) Then d(t.Name) = t
                Next
                MessageTypes = d
            End If
            Dim r As Type = Nothing
            MessageTypes.TryGetValue(name, r)
            Return r
        End Function

        Public Function MessageToFrame(ByVal msg As Object) As JsonObject
            Dim o = NewFrame(msg.GetType().Name)
            For Each f In msg.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                o(f.Name) = ToJson(f.GetValue(msg))
            Next
            Return o
        End Function

        Public Function ToMessage(ByVal frame As JsonObject) As Object
            Dim t = MessageType(Kind(frame))
            If t Is Nothing Then Return Nothing
            Dim m = Activator.CreateInstance(t)
            For Each f In t.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                Dim n As JsonNode = Nothing
                If Not frame.TryGetPropertyValue(f.Name, n) Then Continue For
                If f.FieldType Is GetType(DataTable) Then
                    f.SetValue(m, JsonToTable(n))
                ElseIf n Is Nothing Then
                    If Not f.FieldType.IsValueType Then f.SetValue(m, Nothing)
                ElseIf f.FieldType Is GetType(String()) Then
                    Dim a = CType(FromJson(n), Object())
                    Dim s(a.Length - 1) As String
                    For i = 0 To a.Length - 1
                        If a(i) IsNot DBNull.Value Then s(i) = CStr(ConvertValue(a(i), GetType(String)))
                    Next
                    f.SetValue(m, s)
                ElseIf f.FieldType.IsEnum Then
                    f.SetValue(m, [Enum].ToObject(f.FieldType, Convert.ToInt64(FromJson(n))))
                Else
                    Dim v = ConvertValue(FromJson(n), f.FieldType)
                    If v IsNot DBNull.Value Then f.SetValue(m, v)
                End If
            Next
            Return m
        End Function
#End Region

    End Module

End Namespace
