' Replacement for the vendor's FXClientUDLL: the schema and packing members of SF (the words, date format and
' performance helper of SF are in the other SF part of this project).
Imports FXClientUDLL.InfoSys

Namespace FXClientUDLL

    Partial Public Class SF
        ''' <summary>The shared schema, ready before any login.</summary>
        Public Shared FXSO As New FXS(True)

        ''' <summary>The InputString of every field of the table, in field order (Nothing stays Nothing).</summary>
        Public Shared Function PackToInputStringToArray(ByVal table As ISTable) As String()
            Dim a(table.Fields.Count - 1) As String
            For i = 0 To table.Fields.Count - 1
                a(i) = table.Fields(i).InputString
            Next
            Return a
        End Function
    End Class

End Namespace
