' Defines the data dictionary a Stimulsoft report uses to read two sets of account statement rows,
' one for settled positions and one for non-settled positions. The outer business object creates
' both inner objects in its constructor, gives each its list of columns and adds them to its own
' BusinessObjects collection. Each inner object has one read-only property per column, which reads
' the current value through the base indexer by column name. Typed properties convert that value
' with StiReport.ChangeType, while Object-typed ones return it unchanged. The column names and
' types registered in the constructor must therefore stay in step with these properties.
Imports System
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dialogs
Imports Stimulsoft.Report.Components

Partial Public Class PassAccountStatementMrt
    Inherits Stimulsoft.Report.StiReport


    ''' <summary>
    ''' Root business object for the report data; it holds the two statement objects as public
    ''' fields and registers them as children when it is constructed.
    ''' </summary>
    Public Class DataBusinessObject
        Inherits Stimulsoft.Report.Dictionary.StiBusinessObject

        ''' <summary>
        ''' Row accessor for settled positions; its eight columns are declared in the outer
        ''' constructor, not in this class.
        ''' </summary>
        Public Class PassAccountStatementSettledBusinessObject
            Inherits Stimulsoft.Report.Dictionary.StiBusinessObject


            ''' <summary>
            ''' This constructor only passes identity strings to the base class and adds no columns;
            ''' the parent's constructor adds them after creating the instance.
            ''' </summary>
            Public Sub New()
                MyBase.New("" & vbCrLf & _
                        "            ", "PassAccountStatementSettled", "PassAccountStatementSettled", "8e351451a2ce446e9cf66d2da24bd07a")
            End Sub


            Public Overridable ReadOnly Property SystemDate() As DateTime
                Get
                    ' Reads the current value stored under this exact column name and converts it
                    ' to DateTime; the key must match the name given to the StiDataColumn in the
                    ' outer constructor.
                    Return CType(StiReport.ChangeType(Me("SystemDate"), GetType(System.DateTime), True), DateTime)
                End Get
            End Property


            Public Overridable ReadOnly Property TransactionNumber() As Object
                Get
                    ' Returned without conversion because the column is declared as Object, so
                    ' callers get the value in whatever type the data source supplied.
                    Return Me("TransactionNumber")
                End Get
            End Property


            Public Overridable ReadOnly Property Transaction_Product() As String
                Get
                    ' Same read-and-convert pattern as SystemDate, with String as the target type.
                    Return CType(StiReport.ChangeType(Me("Transaction_Product"), GetType(System.String), True), String)
                End Get
            End Property


            ''' <summary>
            ''' Buy, Sell and Price are declared as Object columns, so, like TransactionNumber, they
            ''' pass through untouched and callers must cast them themselves.
            ''' </summary>
            Public Overridable ReadOnly Property Buy() As Object
                Get
                    Return Me("Buy")
                End Get
            End Property


            Public Overridable ReadOnly Property Sell() As Object
                Get
                    Return Me("Sell")
                End Get
            End Property


            Public Overridable ReadOnly Property Price() As Object
                Get
                    Return Me("Price")
                End Get
            End Property


            Public Overridable ReadOnly Property SettledPositionPandL() As Decimal
                Get
                    ' Decimal conversion follows the same ChangeType pattern; this value and
                    ' Commission are the two columns that set the settled object apart from the
                    ' non-settled one.
                    Return CType(StiReport.ChangeType(Me("SettledPositionPandL"), GetType(System.Decimal), True), Decimal)
                End Get
            End Property


            Public Overridable ReadOnly Property Commission() As Decimal
                Get
                    Return CType(StiReport.ChangeType(Me("Commission"), GetType(System.Decimal), True), Decimal)
                End Get
            End Property
        End Class



        ''' <summary>
        ''' Row accessor for open positions; it shares the first six columns of the settled object
        ''' and replaces SettledPositionPandL and Commission with NowPrice, Interest and pandl,
        ''' giving nine columns against eight.
        ''' </summary>
        Public Class PassAccountStatementNonSettledBusinessObject
            Inherits Stimulsoft.Report.Dictionary.StiBusinessObject

            Public Sub New()
                ' Passes the same whitespace first argument as the settled object, but with its
                ' own name and key.
                MyBase.New("" & vbCrLf & _
                        "            ", "PassAccountStatementNonSettled", "PassAccountStatementNonSettled", "8e351451a2ce44008cf66d2da24bd07a")
            End Sub

            ''' <summary>
            ''' The properties from here through Price mirror the settled object exactly; renaming
            ''' or retyping any of them means changing both classes and both column lists.
            ''' </summary>
            Public Overridable ReadOnly Property SystemDate() As DateTime
                Get
                    Return CType(StiReport.ChangeType(Me("SystemDate"), GetType(System.DateTime), True), DateTime)
                End Get
            End Property


            Public Overridable ReadOnly Property TransactionNumber() As Object
                Get
                    Return Me("TransactionNumber")
                End Get
            End Property


            Public Overridable ReadOnly Property Transaction_Product() As String
                Get
                    Return CType(StiReport.ChangeType(Me("Transaction_Product"), GetType(System.String), True), String)
                End Get
            End Property


            Public Overridable ReadOnly Property Buy() As Object
                Get
                    Return Me("Buy")
                End Get
            End Property


            Public Overridable ReadOnly Property Sell() As Object
                Get
                    Return Me("Sell")
                End Get
            End Property


            Public Overridable ReadOnly Property Price() As Object
                Get
                    Return Me("Price")
                End Get
            End Property


            Public Overridable ReadOnly Property NowPrice() As Decimal
                Get
                    Return CType(StiReport.ChangeType(Me("NowPrice"), GetType(System.Decimal), True), Decimal)
                End Get
            End Property


            Public Overridable ReadOnly Property Interest() As Decimal
                Get
                    Return CType(StiReport.ChangeType(Me("Interest"), GetType(System.Decimal), True), Decimal)
                End Get
            End Property


            ''' <summary>
            ''' The lowercase name is used as is, both for the property and for the indexer key;
            ''' renaming it requires the same change in the column list below.
            ''' </summary>
            Public Overridable ReadOnly Property pandl() As Decimal
                Get
                    Return CType(StiReport.ChangeType(Me("pandl"), GetType(System.Decimal), True), Decimal)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' These public fields hold the same instances that are added to BusinessObjects, so each
        ''' child can be reached either through its field or through the collection.
        ''' </summary>
        Public PassAccountStatementSettled As PassAccountStatementSettledBusinessObject
        Public PassAccountStatementNonSettled As PassAccountStatementNonSettledBusinessObject

        Public Sub New()
            MyBase.New("Data", "Data", "Data", "428c8d3ac385490f87aa0b7316c1573b")

            ' Each child is created, filled with columns and only then added to BusinessObjects,
            ' so it is already complete when it is registered.
            PassAccountStatementSettled = New PassAccountStatementSettledBusinessObject()
            ' Each column repeats its name for all three string arguments and declares a type that
            ' matches the cast in its property; the strings must equal the indexer keys used
            ' above.
            PassAccountStatementSettled.Columns.AddRange(New Stimulsoft.Report.Dictionary.StiDataColumn() { _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("SystemDate", "SystemDate", "SystemDate", GetType(System.DateTime)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("TransactionNumber", "TransactionNumber", "TransactionNumber", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Transaction_Product", "Transaction_Product", "Transaction_Product", GetType(System.String)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Buy", "Buy", "Buy", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Sell", "Sell", "Sell", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Price", "Price", "Price", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("SettledPositionPandL", "SettledPositionPandL", "SettledPositionPandL", GetType(System.Decimal)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Commission", "Commission", "Commission", GetType(System.Decimal))})
            Me.BusinessObjects.Add(PassAccountStatementSettled)

            PassAccountStatementNonSettled = New PassAccountStatementNonSettledBusinessObject()
            ' Nine columns: the shared six, followed by NowPrice, Interest and pandl, all declared
            ' as Decimal.
            PassAccountStatementNonSettled.Columns.AddRange(New Stimulsoft.Report.Dictionary.StiDataColumn() { _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("SystemDate", "SystemDate", "SystemDate", GetType(System.DateTime)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("TransactionNumber", "TransactionNumber", "TransactionNumber", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Transaction_Product", "Transaction_Product", "Transaction_Product", GetType(System.String)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Buy", "Buy", "Buy", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Sell", "Sell", "Sell", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Price", "Price", "Price", GetType(System.Object)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("NowPrice", "NowPrice", "NowPrice", GetType(System.Decimal)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("Interest", "Interest", "Interest", GetType(System.Decimal)), _
                        New Stimulsoft.Report.Dictionary.StiDataColumn("pandl", "pandl", "pandl", GetType(System.Decimal))})
            ' Registered after the settled object, so the collection holds settled first and
            ' non-settled second.
            Me.BusinessObjects.Add(PassAccountStatementNonSettled)
        End Sub
    End Class

End Class
