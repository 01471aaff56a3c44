' Replacement for the vendor's FXClientUDLL: AccountStatusRecord, the figures of an account statement
' and the totals computed from them.
Namespace FXClientUDLL

    Public Class AccountStatusRecord
        ''' <summary>True for the live statement, False for a past date range.</summary>
        Public IsNow As Boolean
        Public Prebalance As Decimal
        Public InDeposit As Decimal
        Public OutDeposit As Decimal
        Public NetAdjust As Decimal
        Public MarginRequired As Decimal
        Public Interest As Decimal
        Public Floating As Decimal
        Public PandL As Decimal
        Public DayCommissionValue As Decimal
        Public NightCommissionValue As Decimal

        Public Sub New(ByVal isNow As Boolean)
            Me.IsNow = isNow
        End Sub

        ''' <summary>InDeposit - OutDeposit.</summary>
        Public Function Deposit() As Decimal
            Return InDeposit - OutDeposit
        End Function

        ''' <summary>Day + night commission.</summary>
        Public Function CommissionValue() As Decimal
            Return DayCommissionValue + NightCommissionValue
        End Function

        ''' <summary>Prebalance + PandL + Deposit + NetAdjust - CommissionValue (realised money).</summary>
        Public Function Balance(ByVal includeInterest As Boolean) As Decimal
            Return Prebalance + PandL + Deposit() + NetAdjust - CommissionValue()
        End Function

        ''' <summary>Balance + floating P&L, plus the interest of open positions when includeInterest.</summary>
        Public Function Equity(ByVal includeInterest As Boolean) As Decimal
            Dim e As Decimal = Balance(includeInterest) + Floating
            If includeInterest Then e += Interest
            Return e
        End Function

        ''' <summary>Equity - MarginRequired.</summary>
        Public Function ValidMargin(ByVal includeInterest As Boolean) As Decimal
            Return Equity(includeInterest) - MarginRequired
        End Function
    End Class

End Namespace
