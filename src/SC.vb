' Holds shared session state and helpers for the trading client: flags, the report date range, the
' main page and the FXClientUDLL objects CF and FXSO. BindingCom fills a lot-size ComboBox
' stepping up from CF's lot multiplier. CheckValidLotsNewB checks a typed lot value against that
' same multiplier and a limit, using CutZeroIfFollowNotDot to refuse padded numbers. CheckRange
' asks the user to confirm a price far from the market. CF must be assigned before these helpers
' run.
Imports System.Windows
Imports System.Windows.Controls
Imports LoginEnter.MainPage
Public Class SC
    Public Enum IsLimiOrderNewOrCanel
        NewLimitOrder = 0
        CreateStopLossAndProfit = 1
        CanelLimit = 2
        DeleteLimit = 3
    End Enum
    Public Enum Language
        SimpleChinese = 0
        TranditionalChinese = 1
        English = 2
    End Enum
    Public Shared FristAddSmallQuoteGrid As Boolean = False
    Public Shared isInReport As Boolean = False
    ''' <summary>
    ''' Starts as the local clock when the class initialises; ReportPrint measures its date limits
    ''' from it.
    ''' </summary>
    Public Shared ServerTime As Date = Now
    Public Shared isLoginSucess As Boolean = False
    Public Shared globalUserId As String = ""
    Public Shared FXSO As FXClientUDLL.FXS
    Public Shared CF As FXClientUDLL.CurrencyFunction
    Public Shared isReport As Boolean = False
    Public Shared OldServer As Boolean = False
    Public Shared QueryTime As Boolean = False
    Public Shared ClientUserId As String = ""
    Public Shared VolumeLLS As String = ""
    Public Shared VolumeLLG As String = ""
    Public Shared userIdList As New List(Of String)
    Public Shared isNull As Boolean = True
    Public Shared selectIndex As Integer = -1
    Public Shared isRefreshPandLAllUser As Boolean = False
    Public Shared UserIDIsMust As Boolean = False
    Public Shared WithEvents myc As FXCustomerClient

    Public Shared IsLimitEvent As IsLimiOrderNewOrCanel

    ''' <summary>
    ''' Written by ReportPrint right before it raises Print.
    ''' </summary>
    Public Shared userstatrdate As Date '报表开始和结束时间
    Public Shared userenddate As Date '报表开始和结束时间

    Public Shared MainP As MainPage

    Public Shared maslots As Decimal = 0

    ''' <summary>
    ''' Index passed to every LanguageWord lookup; the value 2, which equals Language.English,
    ''' changes message word order in CheckValidLotsNewB.
    ''' </summary>
    Public Shared lw As Integer
    Public Shared PGmain As MainPage '语言框类
    Public Shared TempTable As Silverlight.DataTable
    Public Shared conn As Silverlight.Connector




    Public Shared groupName As String
    Public Shared weekList As List(Of String)
    Public Shared Sub setWeekList()
        weekList = New List(Of String)
        weekList.Add("Monday")
        weekList.Add("Thursday")
        weekList.Add("Friday")
        weekList.Add("Tuesday")
        weekList.Add("Wednesday")
    End Sub

    ''' <summary>
    ''' Lists lot choices from the multiplier up to t, stepping by the multiplier below 0.1, by 0.1
    ''' up to 1 and by 1 beyond. For example, multiplier 0.1 and t 2.5 give 0.1 to 0.9, then 1.0 and
    ''' 2.0, and 2.5 is appended. The multiplier must be positive for the loop to advance.
    ''' </summary>
    Public Shared Sub BindingCom(ByVal t As Decimal, ByVal com As ComboBox)
        Dim tmul As Decimal = CF.GetClientLotsMultiplier(0, "")
        maslots = t
        Dim temp As Decimal = tmul
        Dim tstr As String
        com.Items.Clear()

        While tmul <= t
            If CDbl(tmul) < 0.1 Then
                com.Items.Add(tmul.ToString("0.00"))

            ElseIf CDbl(tmul) >= 0.1 Then
                com.Items.Add(tmul.ToString("0.0"))

            End If

            tmul = tmul + temp
            ' The step changes after incrementing, so the value that first reaches 0.1 or 1 is
            ' still listed before the larger step applies.
            If CDbl(tmul) >= 0.1 And tmul < 1 Then
                temp = New Decimal(1, 0, 0, False, 1)
            End If
            If tmul >= 1 Then
                temp = 1
            End If
        End While


        If com.Items.Count > 0 Then

            If CDec(com.Items(com.Items.Count - 1)) <> maslots Then
                ' The appended maximum copies the decimal count of the last listed item.
                tstr = com.Items(com.Items.Count - 1).ToString().Split(".")(1)
                If tstr.Length > 1 Then
                    com.Items.Add(maslots.ToString("0.00"))
                Else
                    com.Items.Add(maslots.ToString("0.0"))
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order: numeric without commas, at most two decimals, no padding zeros,
    ''' positive, then the range and multiple rules, but only when limit is nonzero. Each failure
    ''' shows a localized message and returns False. With multiplier 0.1 and limit 5, "0.25" fails
    ''' as not a whole multiple.
    ''' </summary>
    Public Shared Function CheckValidLotsNewB(ByVal t As String, limit As Decimal, ByVal ItemString As String) As Boolean

        Dim tmul As Decimal = CF.GetClientLotsMultiplier(0, "")
        If IsNumeric(t) And t.IndexOf(",") = -1 Then
            ' A third decimal fails here: 1.234 times 100 is 123.4, which rounds to 123.
            If Math.Round(CDec(t) * 100) = CDec(t) * 100 Then
                ' A value such as "01.5" trims to "1.5", so the comparison refuses leading zeros.
                If CutZeroIfFollowNotDot(t.Trim) = t.Trim() Then
                    If CDec(t) > 0 Then
                        If limit <> 0 Then


                            If CDbl(tmul) >= 0.1 Then
                                If CDec(t) <= limit Then
                                    If CDbl(CDec(t) / tmul) <> Math.Ceiling(CDbl(CDec(t) / tmul)) Then
                                        Helper.MessageBox.Show(ItemString + LanguageWord.ZerroZm4(lw))
                                        Return False
                                    End If
                                Else
                                    Helper.MessageBox.Show(ItemString + limit.ToString("0.0") + "!")
                                    Return False
                                End If
                            End If

                            If CDbl(tmul) < 0.1 Then
                                If CDec(t) >= tmul And CDec(t) <= limit Then
                                    ' Multiplication binds tighter than Mod, so with multiplier
                                    ' 0.05 the value 0.12 gives 12 Mod 5 = 2 and is refused.
                                    If CDec(CDec(t) * 100 Mod tmul * 100) <> 0 Then
                                        Helper.MessageBox.Show(ItemString + LanguageWord.ZerroZm2(lw))
                                        Return False
                                    End If
                                Else
                                    Helper.MessageBox.Show(ItemString + limit.ToString("0.00") + "!")
                                    Return False
                                End If
                            End If

                        End If


                    ElseIf CDec(t) = 0 Then
                        Helper.MessageBox.Show(ItemString + LanguageWord.ZerroZm3(lw))
                        Return False
                    Else
                        Helper.MessageBox.Show(ItemString + LanguageWord.ZerroZm7(lw))
                        Return False
                    End If
                Else
                    Helper.MessageBox.Show(ItemString + LanguageWord.ZerroZm3(lw))
                    Return False
                End If

            Else

                ' For lw 2 the multiplier follows both phrases; otherwise it sits between them.
                If lw = 2 Then
                    Helper.MessageBox.Show(ItemString & LanguageWord.ZerroZm5(lw) & LanguageWord.ZerroZm6(lw) & tmul.ToString())
                    Return False
                Else
                    Helper.MessageBox.Show(ItemString & LanguageWord.ZerroZm5(lw) & tmul.ToString() & LanguageWord.ZerroZm6(lw))
                    Return False
                End If

            End If
        Else
            Helper.MessageBox.Show(LanguageWord.ZerroZm(lw))
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Removes leading zeros, stopping at a zero directly followed by a dot that is not the last
    ''' character: "007" becomes "7" and "0.5" stays unchanged.
    ''' </summary>
    Public Shared Function CutZeroIfFollowNotDot(ByVal t As String) As String
        Dim i As Integer
        For i = 0 To t.Length - 1
            If t(i) = "0" Then
                If i + 1 < t.Length - 1 Then
                    If t(i + 1) = "." Then
                        Exit For
                    End If
                End If
            Else
                Exit For
            End If
        Next

        Return t.Substring(i, t.Length - i)
    End Function
    ''' <summary>
    ''' Takes the market price of product cur in group gr and builds a band 500 points either side
    ''' with AddCurrencyPoint. If d falls outside that band, des is shown with OK/Cancel, and only
    ''' Cancel returns False.
    ''' </summary>
    Public Shared Function CheckRange(ByVal cur As String, ByVal gr As String, ByVal d As Decimal, ByVal des As String) As Boolean
        Dim cFrPosX As Integer = CF.GetProductIndex(cur)
        Dim PriceNow As Decimal = CF.GetMarketPrice(cFrPosX, gr)
        Dim pricedesHigh As Decimal = CF.AddCurrencyPoint(cur, PriceNow, 500)
        Dim pricedesLow As Decimal = CF.AddCurrencyPoint(cur, PriceNow, -500)
        If d > pricedesHigh Then
            If MessageBox.Show(des, "", MessageBoxButton.OKCancel) = MessageBoxResult.Cancel Then
                Return False
            End If
        End If

        If d < pricedesLow Then
            If MessageBox.Show(des, "", MessageBoxButton.OKCancel) = MessageBoxResult.Cancel Then
                Return False
            End If
        End If
        Return True
    End Function

End Class
