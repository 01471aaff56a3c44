''' <summary>
''' Turns a status string from a binding into display text in the user's language. Each known status
''' is tried in turn, and anything else falls back to an empty string. Each status's text comes from
''' a word function that is given a language selector, so the word shown follows whichever language
''' that selector holds. Going back, the display text is returned as it is, so the source gets the
''' translated word rather than the status key.
''' </summary>
Public Class ConventReachStatus
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Exact, case-sensitive matches with no trimming; unmatched statuses show an empty string.
    ''' "Pending" takes its text from LanguageWord with SC.lw, the rest from FXClientUDLL.SF.LW.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' A null value throws on ToString here, before any status is compared.
        If value.ToString = "DeleteByClient" Then
            Return FXClientUDLL.SF.LW.DeleteByClient(FXClientUDLL.SF.LW.L)
        ElseIf value.ToString = "DeleteByDealer" Then
            Return FXClientUDLL.SF.LW.DeleteByDealer(FXClientUDLL.SF.LW.L)
        ElseIf value.ToString = "DeleteByPliq" Then
            Return FXClientUDLL.SF.LW.DeleteByPliq(FXClientUDLL.SF.LW.L)
        ElseIf value.ToString = "Lower" Then
            Return FXClientUDLL.SF.LW.Lower(FXClientUDLL.SF.LW.L)
        ElseIf value.ToString = "Pending" Then
            Return LanguageWord.Wating(SC.lw)
        ElseIf value.ToString = "Upper" Then
            Return FXClientUDLL.SF.LW.Upper(FXClientUDLL.SF.LW.L)
        Else
            Return ""
        End If
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
