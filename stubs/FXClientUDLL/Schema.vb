' Replacement for the vendor's FXClientUDLL: the schema objects (FXS, PriceS, one class per database table and
' ISField). A field's Alias is the column name in every table the server sends and every query result:
' the field name, "<Class><Field>" for the few that would clash with Transaction's columns, and
' "<Navigation>_<Field>" for fields reached through a Foreign* navigation (ForeignTransaction.Price = Transaction_Price).
Imports FXClientUDLL.InfoSys

Namespace FXClientUDLL.InfoSys

    ''' <summary>Marker of a schema (FXS, PriceS) handed to the process classes.</summary>
    Public Interface ISystem
    End Interface

    ''' <summary>One column of a schema table; also carries the text a dialog entered for it (InputString).</summary>
    Public Class ISField
        Private ReadOnly _name As String
        Private ReadOnly _alias As String
        Private _input As String

        ''' <summary>Table (or navigation) the field belongs to.</summary>
        Public ReadOnly Table As ISTable
        ''' <summary>String, Decimal, Integer, Long, Boolean or Date; enum fields are String (member name).</summary>
        Public ReadOnly DataType As Type
        ''' <summary>Date fields stored as 'yyyy-MM-dd' (True) or 'yyyy-MM-dd HH:mm:ss' (False).</summary>
        Public ReadOnly DateOnly As Boolean
        ''' <summary>Enum whose member names the field holds, or Nothing.</summary>
        Public ReadOnly EnumType As Type
        Public IncludeTime As Boolean

        Public Sub New(ByVal table As ISTable, ByVal name As String, ByVal dataType As Type, ByVal aliasName As String, ByVal dateOnly As Boolean, ByVal enumType As Type)
            Me.Table = table
            _name = name
            Me.DataType = dataType
            Me.DateOnly = dateOnly
            Me.EnumType = enumType
            IncludeTime = Not dateOnly
            If table IsNot Nothing AndAlso table.Prefix <> "" Then
                _alias = table.Prefix & "_" & name
            ElseIf aliasName <> "" Then
                _alias = aliasName
            Else
                _alias = name
            End If
        End Sub

        ''' <summary>Column name in the database table.</summary>
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property [Alias] As String
            Get
                Return _alias
            End Get
        End Property

        Public ReadOnly Property Caption As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>Text entered for the field; Nothing = absent.</summary>
        Public Property InputString As String
            Get
                Return _input
            End Get
            Set(ByVal value As String)
                _input = value
            End Set
        End Property

        ''' <summary>InputString converted to the field's type (enum fields give the enum value); Nothing when absent.</summary>
        Public ReadOnly Property Value As Object
            Get
                If _input Is Nothing OrElse _input = "" Then Return Nothing
                If EnumType IsNot Nothing Then Return EnumValue
                Return SocketManagedU.Wire.ConvertValue(_input, DataType)
            End Get
        End Property

        ''' <summary>Enum value named by InputString (Nothing if none); setting it writes the member name to InputString.</summary>
        Public Property EnumValue As Object
            Get
                If Not EnumInputStringExist Then Return Nothing
                Return [Enum].Parse(EnumType, _input, True)
            End Get
            Set(ByVal value As Object)
                If value Is Nothing Then
                    _input = Nothing
                ElseIf EnumType IsNot Nothing Then
                    _input = [Enum].ToObject(EnumType, value).ToString()
                Else
                    _input = value.ToString()
                End If
            End Set
        End Property

        ''' <summary>True when InputString names a member of the field's enum.</summary>
        Public ReadOnly Property EnumInputStringExist As Boolean
            Get
                If EnumType Is Nothing OrElse _input Is Nothing OrElse _input = "" Then Return False
                Dim v As Object = Nothing
                Return [Enum].TryParse(EnumType, _input, True, v) AndAlso [Enum].IsDefined(EnumType, v)
            End Get
        End Property

        ''' <summary>Integer value of the enum member named s.</summary>
        Public Function getIntegerValue(ByVal s As String) As Integer
            Return CInt([Enum].Parse(EnumType, s, True))
        End Function

        Public Overrides Function ToString() As String
            Return _alias
        End Function
    End Class

    ''' <summary>
    ''' Base of the schema tables. A root table is queried under its table name; a Foreign* navigation is joined
    ''' (LEFT JOIN ... ON nav.JoinColumn = parent.ParentColumn) under SqlAlias = parent alias + "_" + Prefix.
    ''' </summary>
    Public Class ISTable
        Public ReadOnly TableName As String
        Public ReadOnly Prefix As String
        Public ReadOnly JoinParent As ISTable
        Public ReadOnly JoinColumn As String
        Public ReadOnly ParentColumn As String
        ''' <summary>Fields in declaration order (= column order of the database table).</summary>
        Public ReadOnly Fields As New List(Of ISField)

        Public Sub New(ByVal tableName As String, ByVal parent As ISTable, ByVal prefix As String, ByVal joinColumn As String, ByVal parentColumn As String)
            Me.TableName = tableName
            Me.Prefix = If(prefix, "")
            JoinParent = parent
            Me.JoinColumn = joinColumn
            Me.ParentColumn = parentColumn
        End Sub

        Public ReadOnly Property SqlAlias As String
            Get
                If JoinParent Is Nothing Then Return TableName
                Return JoinParent.SqlAlias & "_" & Prefix
            End Get
        End Property

        Protected Function F(ByVal name As String, ByVal t As Type, Optional ByVal aliasName As String = "", Optional ByVal dateOnly As Boolean = False, Optional ByVal enumType As Type = Nothing) As ISField
            Dim fld As New ISField(Me, name, If(enumType IsNot Nothing, GetType(String), t), aliasName, dateOnly, enumType)
            Fields.Add(fld)
            Return fld
        End Function

        ''' <summary>The field whose Name or Alias is name (case-insensitive), or Nothing.</summary>
        Public Function Field(ByVal name As String) As ISField
            For Each fld In Fields
                If String.Equals(fld.Name, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(fld.Alias, name, StringComparison.OrdinalIgnoreCase) Then Return fld
            Next
            Return Nothing
        End Function

        ''' <summary>One select per field, in field order; a new array each call.</summary>
        Public Function GenerateISSelect() As ISSelectArray
            Dim a As New ISSelectArray
            For Each fld In Fields
                a.Add(fld)
            Next
            Return a
        End Function

        ''' <summary>Sets every field's InputString from a packed array (SF.PackToInputStringToArray order).</summary>
        Public Sub LoadInputStrings(ByVal values As String())
            For i = 0 To Fields.Count - 1
                If values IsNot Nothing AndAlso i < values.Length Then Fields(i).InputString = values(i) Else Fields(i).InputString = Nothing
            Next
        End Sub
    End Class

End Namespace

Namespace FXClientUDLL

    Public Class Transaction_
        Inherits ISTable
        Public ReadOnly TransactionNumber, User_id, Product, BuyorSell, Lots, NonSettledLots, Price, LotsPrice, SystemDate, TransactionDate, TransactionType, IsCancel, StopLossLimitNumber, StopProfitLimitNumber, StopLoss, StopProfit As ISField
        Public ReadOnly ForeignClientUser As ClientUser

        Public Sub New(Optional ByVal parent As ISTable = Nothing, Optional ByVal prefix As String = "", Optional ByVal joinColumn As String = Nothing, Optional ByVal parentColumn As String = Nothing)
            MyBase.New("Transaction", parent, prefix, joinColumn, parentColumn)
            TransactionNumber = F("TransactionNumber", GetType(Long))
            User_id = F("User_id", GetType(String))
            Product = F("Product", GetType(String), "Transaction_Product")
            BuyorSell = F("BuyorSell", GetType(Boolean), "Transaction_BuyorSell")
            Lots = F("Lots", GetType(Decimal))
            NonSettledLots = F("NonSettledLots", GetType(Decimal))
            Price = F("Price", GetType(Decimal))
            LotsPrice = F("LotsPrice", GetType(Decimal))
            SystemDate = F("SystemDate", GetType(Date), , True)
            TransactionDate = F("TransactionDate", GetType(Date))
            TransactionType = F("TransactionType", Nothing, , , GetType(ISEnumAutoNewPliq.AutoNewPliqtSatus))
            IsCancel = F("IsCancel", GetType(Boolean))
            StopLossLimitNumber = F("StopLossLimitNumber", GetType(Long))
            StopProfitLimitNumber = F("StopProfitLimitNumber", GetType(Long))
            StopLoss = F("StopLoss", GetType(Decimal))
            StopProfit = F("StopProfit", GetType(Decimal))
            ForeignClientUser = New ClientUser(Me, "ClientUser", "User_id", "User_id")
        End Sub
    End Class

    Public Class TransactionNonSettledHistory
        Inherits ISTable
        Public ReadOnly SystemDate, TransactionNumber, NonSettledLots, Price, Interest, FloatPandL As ISField
        Public ReadOnly ForeignTransaction As Transaction_

        Public Sub New()
            MyBase.New("TransactionNonSettledHistory", Nothing, "", Nothing, Nothing)
            SystemDate = F("SystemDate", GetType(Date), "TransactionNonSettledHistorySystemDate", True)
            TransactionNumber = F("TransactionNumber", GetType(Long), "TransactionNonSettledHistoryTransactionNumber")
            NonSettledLots = F("NonSettledLots", GetType(Decimal), "TransactionNonSettledHistoryNonSettledLots")
            Price = F("Price", GetType(Decimal), "TransactionNonSettledHistoryPrice")
            Interest = F("Interest", GetType(Decimal))
            FloatPandL = F("FloatPandL", GetType(Decimal))
            ForeignTransaction = New Transaction_(Me, "Transaction", "TransactionNumber", "TransactionNumber")
        End Sub
    End Class

    Public Class SettledPosition
        Inherits ISTable
        Public ReadOnly BuyTransactionNumber, SellTransactionNumber, BuyOrSellLater, Lots, LotsEndPrice, DayCommission, NightCommission, PandL, SystemDate As ISField
        Public ReadOnly ForeignBuyTransaction, ForeignSellTransaction As Transaction_

        Public Sub New()
            MyBase.New("SettledPosition", Nothing, "", Nothing, Nothing)
            BuyTransactionNumber = F("BuyTransactionNumber", GetType(Long))
            SellTransactionNumber = F("SellTransactionNumber", GetType(Long))
            BuyOrSellLater = F("BuyOrSellLater", GetType(Boolean))
            Lots = F("Lots", GetType(Decimal), "SettledPositionLots")
            LotsEndPrice = F("LotsEndPrice", GetType(Decimal))
            DayCommission = F("DayCommission", GetType(Decimal))
            NightCommission = F("NightCommission", GetType(Decimal))
            PandL = F("PandL", GetType(Decimal), "SettledPositionPandL")
            SystemDate = F("SystemDate", GetType(Date), "SettledPositionSystemDate", True)
            ForeignBuyTransaction = New Transaction_(Me, "BuyTransaction", "TransactionNumber", "BuyTransactionNumber")
            ForeignSellTransaction = New Transaction_(Me, "SellTransaction", "TransactionNumber", "SellTransactionNumber")
        End Sub
    End Class

    Public Class LimitOrder
        Inherits ISTable
        Public ReadOnly LimitOrderNumber, User_id, Product, BuyorSell, Lots, UpperLimit, LowerLimit, StopLossLimit, StopProfitLimit, LimitOrderType, ReachStatus, Duration, PlaceDate, UpdateDate, DeleteDate, ReachedDate1, ReachedDate2, PliqTransactionNumber, FinalTransactionNumber As ISField
        Public ReadOnly ForeignClientUser As ClientUser

        Public Sub New(Optional ByVal parent As ISTable = Nothing)
            MyBase.New("LimitOrder", Nothing, "", Nothing, Nothing)
            LimitOrderNumber = F("LimitOrderNumber", GetType(Long))
            User_id = F("User_id", GetType(String))
            Product = F("Product", GetType(String))
            BuyorSell = F("BuyorSell", GetType(Boolean))
            Lots = F("Lots", GetType(Decimal))
            UpperLimit = F("UpperLimit", GetType(Decimal))
            LowerLimit = F("LowerLimit", GetType(Decimal))
            StopLossLimit = F("StopLossLimit", GetType(Decimal))
            StopProfitLimit = F("StopProfitLimit", GetType(Decimal))
            LimitOrderType = F("LimitOrderType", Nothing, , , GetType(ISEnumAutoNewPliq.AutoNewPliqtSatus))
            ReachStatus = F("ReachStatus", Nothing, , , GetType(ISEnumReachStatus.ReachStatus))
            Duration = F("Duration", Nothing, , , GetType(ISEnumDuration.Duration))
            PlaceDate = F("PlaceDate", GetType(Date))
            UpdateDate = F("UpdateDate", GetType(Date))
            DeleteDate = F("DeleteDate", GetType(Date))
            ReachedDate1 = F("ReachedDate1", GetType(Date))
            ReachedDate2 = F("ReachedDate2", GetType(Date))
            PliqTransactionNumber = F("PliqTransactionNumber", GetType(Long))
            FinalTransactionNumber = F("FinalTransactionNumber", GetType(Long))
            ForeignClientUser = New ClientUser(Me, "ClientUser", "User_id", "User_id")
        End Sub

        ''' <summary>
        ''' Checks that every entered InputString converts to its field's type (enum fields: a member name) and that
        ''' User_id, Product, BuyorSell, Lots and LimitOrderType are entered. One error per failing field.
        ''' </summary>
        Public Function VerifyTableFields(ByVal IsNew As Boolean, ByVal x As Object) As ISError
            Dim e As New ISError
            For i = 0 To Fields.Count - 1
                Dim fld = Fields(i)
                If fld.InputString Is Nothing OrElse fld.InputString = "" Then
                    If fld Is User_id OrElse fld Is Product OrElse fld Is BuyorSell OrElse fld Is Lots OrElse fld Is LimitOrderType Then
                        e.Add(fld.Alias & " must have a value", i + 1)
                    End If
                ElseIf fld.EnumType IsNot Nothing Then
                    If Not fld.EnumInputStringExist Then e.Add(fld.Alias & " is not valid: " & fld.InputString, i + 1)
                Else
                    Try
                        SocketManagedU.Wire.ConvertValue(fld.InputString, fld.DataType)
                    Catch ex As Exception
                        e.Add(fld.Alias & " is not valid: " & fld.InputString, i + 1)
                    End Try
                End If
            Next
            Return e
        End Function
    End Class

    Public Class ClientUser
        Inherits ISTable
        Public ReadOnly User_id, Password, ClientName, Agent, GroupName, InterestGroupName, ProductAvaliableGroupName, PreBalance, InDeposit, OutDeposit, NetAdjust, PandL, MarginRequired, DayCommission, NightCommission, DayCommissionValue, NightCommissionValue, SettingDealLots, SettingDealType, SettingLimitBuyOrSell, SettingLimitLots, SettingLimitType As ISField

        Public Sub New(Optional ByVal parent As ISTable = Nothing, Optional ByVal prefix As String = "", Optional ByVal joinColumn As String = Nothing, Optional ByVal parentColumn As String = Nothing)
            MyBase.New("ClientUser", parent, prefix, joinColumn, parentColumn)
            User_id = F("User_id", GetType(String))
            Password = F("Password", GetType(String))
            ClientName = F("ClientName", GetType(String))
            Agent = F("Agent", GetType(String))
            GroupName = F("GroupName", GetType(String))
            InterestGroupName = F("InterestGroupName", GetType(String))
            ProductAvaliableGroupName = F("ProductAvaliableGroupName", GetType(String))
            PreBalance = F("PreBalance", GetType(Decimal))
            InDeposit = F("InDeposit", GetType(Decimal))
            OutDeposit = F("OutDeposit", GetType(Decimal))
            NetAdjust = F("NetAdjust", GetType(Decimal))
            PandL = F("PandL", GetType(Decimal))
            MarginRequired = F("MarginRequired", GetType(Decimal))
            DayCommission = F("DayCommission", GetType(Decimal))
            NightCommission = F("NightCommission", GetType(Decimal))
            DayCommissionValue = F("DayCommissionValue", GetType(Decimal))
            NightCommissionValue = F("NightCommissionValue", GetType(Decimal))
            SettingDealLots = F("SettingDealLots", GetType(Decimal))
            SettingDealType = F("SettingDealType", Nothing, , , GetType(ISEnumAutoNewPliq.AutoNewPliqtSatus))
            SettingLimitBuyOrSell = F("SettingLimitBuyOrSell", GetType(Boolean))
            SettingLimitLots = F("SettingLimitLots", GetType(Decimal))
            SettingLimitType = F("SettingLimitType", GetType(Integer))
        End Sub
    End Class

    Public Class ClientUserHistory
        Inherits ISTable
        Public ReadOnly User_id, SystemDate, Agent, PreBalance, InDeposit, OutDeposit, NetAdjust, PandL, Interest, FloatingPandL, DayCommissionValue, NightCommissionValue, MarginRequired As ISField
        Public ReadOnly ForeignClientUser As ClientUser

        Public Sub New()
            MyBase.New("ClientUserHistory", Nothing, "", Nothing, Nothing)
            User_id = F("User_id", GetType(String))
            SystemDate = F("SystemDate", GetType(Date), , True)
            Agent = F("Agent", GetType(String))
            PreBalance = F("PreBalance", GetType(Decimal))
            InDeposit = F("InDeposit", GetType(Decimal))
            OutDeposit = F("OutDeposit", GetType(Decimal))
            NetAdjust = F("NetAdjust", GetType(Decimal))
            PandL = F("PandL", GetType(Decimal))
            Interest = F("Interest", GetType(Decimal))
            FloatingPandL = F("FloatingPandL", GetType(Decimal))
            DayCommissionValue = F("DayCommissionValue", GetType(Decimal))
            NightCommissionValue = F("NightCommissionValue", GetType(Decimal))
            MarginRequired = F("MarginRequired", GetType(Decimal))
            ForeignClientUser = New ClientUser(Me, "ClientUser", "User_id", "User_id")
        End Sub
    End Class

    Public Class Product
        Inherits ISTable
        Public ReadOnly ProductName, Seq, Digit, Price, High, Low, ContractSize, CrossProduct, AllowDeal, BackOfficeAllowDeal, AllowLimitOrder, AllowAdvancedLimitOrder, AllowOneDayLimitOrder, AllowOneWeekLimitOrder, TimeOut, Safe, MarginPerLot As ISField

        Public Sub New()
            MyBase.New("Product", Nothing, "", Nothing, Nothing)
            ProductName = F("ProductName", GetType(String))
            Seq = F("Seq", GetType(Integer))
            Digit = F("Digit", GetType(Integer))
            Price = F("Price", GetType(Decimal))
            High = F("High", GetType(Decimal))
            Low = F("Low", GetType(Decimal))
            ContractSize = F("ContractSize", GetType(Decimal))
            CrossProduct = F("CrossProduct", GetType(String))
            AllowDeal = F("AllowDeal", GetType(Boolean))
            BackOfficeAllowDeal = F("BackOfficeAllowDeal", GetType(Boolean))
            AllowLimitOrder = F("AllowLimitOrder", GetType(Boolean))
            AllowAdvancedLimitOrder = F("AllowAdvancedLimitOrder", GetType(Boolean))
            AllowOneDayLimitOrder = F("AllowOneDayLimitOrder", GetType(Boolean))
            AllowOneWeekLimitOrder = F("AllowOneWeekLimitOrder", GetType(Boolean))
            TimeOut = F("TimeOut", GetType(Integer))
            Safe = F("Safe", GetType(Decimal))
            MarginPerLot = F("MarginPerLot", GetType(Decimal))
        End Sub
    End Class

    Public Class GroupSetting
        Inherits ISTable
        Public ReadOnly GroupName, ProductName, Spread, MinLotsPerDeal, MaxLots, LotsMultiplier, LimitOrderMaxAcceptRange, LimitOrderMinAcceptRange, StopLimitAcceptRange, AllowLimitOrder, AllowAdvancedLimitOrder, AllowOneDayLimitOrder, AllowOneWeekLimitOrder As ISField

        Public Sub New()
            MyBase.New("GroupSetting", Nothing, "", Nothing, Nothing)
            GroupName = F("GroupName", GetType(String))
            ProductName = F("ProductName", GetType(String))
            Spread = F("Spread", GetType(Integer))
            MinLotsPerDeal = F("MinLotsPerDeal", GetType(Decimal))
            MaxLots = F("MaxLots", GetType(Decimal))
            LotsMultiplier = F("LotsMultiplier", GetType(Decimal))
            LimitOrderMaxAcceptRange = F("LimitOrderMaxAcceptRange", GetType(Integer))
            LimitOrderMinAcceptRange = F("LimitOrderMinAcceptRange", GetType(Integer))
            StopLimitAcceptRange = F("StopLimitAcceptRange", GetType(Integer))
            AllowLimitOrder = F("AllowLimitOrder", GetType(Boolean))
            AllowAdvancedLimitOrder = F("AllowAdvancedLimitOrder", GetType(Boolean))
            AllowOneDayLimitOrder = F("AllowOneDayLimitOrder", GetType(Boolean))
            AllowOneWeekLimitOrder = F("AllowOneWeekLimitOrder", GetType(Boolean))
        End Sub
    End Class

    Public Class InterestGroupSetting
        Inherits ISTable
        Public ReadOnly InterestGroupName, ProductName, BuyInterest, SellInterest As ISField

        Public Sub New()
            MyBase.New("InterestGroupSetting", Nothing, "", Nothing, Nothing)
            InterestGroupName = F("InterestGroupName", GetType(String))
            ProductName = F("ProductName", GetType(String))
            BuyInterest = F("BuyInterest", GetType(Decimal))
            SellInterest = F("SellInterest", GetType(Decimal))
        End Sub
    End Class

    Public Class ProductAvaliableGroupSetting
        Inherits ISTable
        Public ReadOnly GroupName, ProductName As ISField

        Public Sub New()
            MyBase.New("ProductAvaliableGroupSetting", Nothing, "", Nothing, Nothing)
            GroupName = F("GroupName", GetType(String))
            ProductName = F("ProductName", GetType(String))
        End Sub
    End Class

    Public Class SystemSetting
        Inherits ISTable
        Public ReadOnly SystemDate, LimitOrderAvaliable, AdvanceLimitOrderAvaliable, OneDayLimitOrderAvaliable, OneWeekLimitOrderAvaliable As ISField

        Public Sub New()
            MyBase.New("SystemSetting", Nothing, "", Nothing, Nothing)
            SystemDate = F("SystemDate", GetType(Date), , True)
            LimitOrderAvaliable = F("LimitOrderAvaliable", GetType(Boolean))
            AdvanceLimitOrderAvaliable = F("AdvanceLimitOrderAvaliable", GetType(Boolean))
            OneDayLimitOrderAvaliable = F("OneDayLimitOrderAvaliable", GetType(Boolean))
            OneWeekLimitOrderAvaliable = F("OneWeekLimitOrderAvaliable", GetType(Boolean))
        End Sub
    End Class

    Public Class MessageToClient
        Inherits ISTable
        Public ReadOnly MessageNumber, User_id, Subject, SendDate, MainText As ISField

        Public Sub New()
            MyBase.New("MessageToClient", Nothing, "", Nothing, Nothing)
            MessageNumber = F("MessageNumber", GetType(Long))
            User_id = F("User_id", GetType(String))
            Subject = F("Subject", GetType(String))
            SendDate = F("SendDate", GetType(Date), , True)
            MainText = F("MainText", GetType(String))
        End Sub
    End Class

    Public Class MarginCutLots
        Inherits ISTable
        Public ReadOnly Product, BuyLots, SellLots, NetLots, CutPrice As ISField

        Public Sub New()
            MyBase.New("MarginCutLots", Nothing, "", Nothing, Nothing)
            Product = F("Product", GetType(String))
            BuyLots = F("BuyLots", GetType(Decimal))
            SellLots = F("SellLots", GetType(Decimal))
            NetLots = F("NetLots", GetType(Decimal))
            CutPrice = F("CutPrice", GetType(Decimal))
        End Sub
    End Class

    Public Class PriceRecord
        Inherits ISTable
        Public ReadOnly ProductName, Period, PriceDate, OpenAsk, HighAsk, LowAsk, CloseAsk, OpenBid, HighBid, LowBid, CloseBid As ISField

        Public Sub New(Optional ByVal parent As ISTable = Nothing)
            MyBase.New("PriceRecord", Nothing, "", Nothing, Nothing)
            ProductName = F("ProductName", GetType(String))
            Period = F("Period", GetType(String))
            PriceDate = F("PriceDate", GetType(Date))
            OpenAsk = F("OpenAsk", GetType(Decimal))
            HighAsk = F("HighAsk", GetType(Decimal))
            LowAsk = F("LowAsk", GetType(Decimal))
            CloseAsk = F("CloseAsk", GetType(Decimal))
            OpenBid = F("OpenBid", GetType(Decimal))
            HighBid = F("HighBid", GetType(Decimal))
            LowBid = F("LowBid", GetType(Decimal))
            CloseBid = F("CloseBid", GetType(Decimal))
        End Sub
    End Class

    ''' <summary>Tick rows: PriceRecord.PriceDate, OpenAsk, OpenBid (the same column names as PriceRecord).</summary>
    Public Class PriceTickRecord
        Inherits ISTable
        Public ReadOnly ProductName, PriceDate, OpenAsk, OpenBid As ISField

        Public Sub New(Optional ByVal parent As ISTable = Nothing)
            MyBase.New("PriceRecord", Nothing, "", Nothing, Nothing)
            ProductName = F("ProductName", GetType(String))
            PriceDate = F("PriceDate", GetType(Date))
            OpenAsk = F("OpenAsk", GetType(Decimal))
            OpenBid = F("OpenBid", GetType(Decimal))
        End Sub
    End Class

    ''' <summary>Schema of the dealing server.</summary>
    Public Class FXS
        Implements ISystem
        Public ReadOnly Transaction As New Transaction_()
        Public ReadOnly TransactionNonSettledHistory As New TransactionNonSettledHistory()
        Public ReadOnly SettledPosition As New SettledPosition()
        Public ReadOnly LimitOrder As New LimitOrder()
        Public ReadOnly clientUser As New ClientUser()
        Public ReadOnly ClientUserHistory As New ClientUserHistory()
        Public ReadOnly Product As New Product()
        Public ReadOnly GroupSetting As New GroupSetting()
        Public ReadOnly InterestGroupSetting As New InterestGroupSetting()
        Public ReadOnly ProductAvaliableGroupSetting As New ProductAvaliableGroupSetting()
        Public ReadOnly SystemSetting As New SystemSetting()
        Public ReadOnly MessageToClient As New MessageToClient()
        Public ReadOnly MarginCutLots As New MarginCutLots()

        Public Sub New(Optional ByVal b As Boolean = True)
        End Sub
    End Class

    ''' <summary>Schema of the price (chart) server.</summary>
    Public Class PriceS
        Implements ISystem
        Public ReadOnly PriceRecord As New PriceRecord()
        Public ReadOnly PriceTickRecord As New PriceTickRecord()
        Public ReadOnly Product As New Product()

        Public Sub New(Optional ByVal b As Boolean = True)
        End Sub
    End Class

End Namespace
