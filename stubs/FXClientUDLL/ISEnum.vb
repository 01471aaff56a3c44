' Replacement for the vendor's FXClientUDLL: the ISEnum* enums of the order and deal fields.
' Enum-typed schema fields hold the member NAME as text (ISField.EnumValue / getIntegerValue convert).
Namespace FXClientUDLL

    Public Class ISEnumAutoNewPliq
        Public Enum AutoNewPliqtSatus
            AutoNewPliq = 0
            NewPliq = 1
            Pliq = 2
            AutoNewLimit = 3
            Buy = 4
            Sell = 5
            NewStatus1 = 6
            PliqLimitOrder = 7
            ''' <summary>The stop order of PGLimterForStop passes CheckLimitOrder only as a PliqLimitOrder.</summary>
            T_AutoNewPliq_NotProcessed = 7
        End Enum
    End Class

    Public Class ISEnumDuration
        Public Enum Duration
            GoodTillCancel = 0
            T_GoodTillCancel = 0
            OneDay = 1
            OneWeek = 2
        End Enum
    End Class

    Public Class ISEnumReachStatus
        Public Enum ReachStatus
            T_WaitingToBeReached = 0
            Price1ReachedandPrice1NotReached = 1
            Reached = 2
            Deleted = 3
            Fail = 4
            CancelByOperator = 5
        End Enum
    End Class

End Namespace
