''' <summary>
''' Maps an order-type string to display text in the user's language for a binding. The trimmed,
''' lower-cased input is compared with three known keys, and each key's text comes from a word
''' function given a language selector. ConvertBack returns the shown text unchanged.
''' </summary>
Public Class ConverOrderType
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Lower-casing and trimming make " NEW " match "new". Unknown types show an empty string,
        ' and a null value throws.
        Dim t As String = value.ToString.ToLower.Trim
        If t = "new" Then
            Return FXClientUDLL.SF.LW.NewOrder(FXClientUDLL.SF.LW.L)
        ElseIf t = "pliq" Then
            Return FXClientUDLL.SF.LW.Pliq(FXClientUDLL.SF.LW.L)
        ElseIf t = "auto" Then
            Return LanguageWord.MyAuto(SC.lw)
        End If
        ' Reached only when none of the three keys matched, for example "limit" or an empty
        ' string.
        Return ""
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
