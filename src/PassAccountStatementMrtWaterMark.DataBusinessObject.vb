' Describes, for a Stimulsoft report, the shape of a business-object data source named "Data" that
' holds two child sources: settled and non-settled account-statement rows. The constructor of the
' outer object builds each child, registers its column list, and adds it to the parent's
' BusinessObjects collection, so the report dictionary sees both under "Data". Each child class
' exposes one read-only property per column. Each property reads the current value through the
' base indexer by the same column name string, so column declarations and property lookups must
' stay in step.
#Region " Imports "
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation

#End Region

Partial Public Class PassAccountStatementMrtWaterMark
	Inherits StiReport
	''' <summary>
	''' Root business object; it holds no columns of its own and acts only as the container for the
	''' two statement sources.
	''' </summary>
	Public Class DataBusinessObject
		Inherits StiBusinessObject
		Public Sub New()
			' The arguments are category, name, alias and key, in the StiBusinessObject
			' constructor order; the key string is the object's identifier.
			MyBase.New("Data", "Data", "Data", "428c8d3ac385490f87aa0b7316c1573b")
			PassAccountStatementSettled = New PassAccountStatementSettledBusinessObject()
			' Every column name here is also the lookup string used by a property below, so
			' renaming one side alone makes that property read a column that is not declared.
			' Columns typed Object are exposed unconverted.
			PassAccountStatementSettled.Columns.AddRange(New StiDataColumn() { _
			 New StiDataColumn("SystemDate", "SystemDate", "SystemDate", GetType(DateTime)),
			 New StiDataColumn("TransactionNumber", "TransactionNumber", "TransactionNumber", GetType(Object)),
			 New StiDataColumn("Transaction_Product", "Transaction_Product", "Transaction_Product", GetType(String)),
			 New StiDataColumn("Buy", "Buy", "Buy", GetType(Object)),
			 New StiDataColumn("Sell", "Sell", "Sell", GetType(Object)),
			 New StiDataColumn("Price", "Price", "Price", GetType(Object)),
			 New StiDataColumn("SettledPositionPandL", "SettledPositionPandL", "SettledPositionPandL", GetType(Decimal)),
			 New StiDataColumn("Commission", "Commission", "Commission", GetType(Decimal))})
			' The child field is assigned and given its columns before being added, so the
			' collection never holds an object without a column list.
			BusinessObjects.Add(PassAccountStatementSettled)
			PassAccountStatementNonSettled = New PassAccountStatementNonSettledBusinessObject()
			' Shares the first six columns with the settled source but ends with NowPrice,
			' Interest and pandl instead of SettledPositionPandL and Commission.
			PassAccountStatementNonSettled.Columns.AddRange(New StiDataColumn() { _
			 New StiDataColumn("SystemDate", "SystemDate", "SystemDate", GetType(DateTime)),
			 New StiDataColumn("TransactionNumber", "TransactionNumber", "TransactionNumber", GetType(Object)),
			 New StiDataColumn("Transaction_Product", "Transaction_Product", "Transaction_Product", GetType(String)),
			 New StiDataColumn("Buy", "Buy", "Buy", GetType(Object)),
			 New StiDataColumn("Sell", "Sell", "Sell", GetType(Object)),
			 New StiDataColumn("Price", "Price", "Price", GetType(Object)),
			 New StiDataColumn("NowPrice", "NowPrice", "NowPrice", GetType(Decimal)),
			 New StiDataColumn("Interest", "Interest", "Interest", GetType(Decimal)),
			 New StiDataColumn("pandl", "pandl", "pandl", GetType(Decimal))})
			BusinessObjects.Add(PassAccountStatementNonSettled)
		End Sub

		''' <summary>
		''' Public fields give typed access to the same instances that were placed in
		''' BusinessObjects.
		''' </summary>
		Public PassAccountStatementSettled As PassAccountStatementSettledBusinessObject
		Public PassAccountStatementNonSettled As PassAccountStatementNonSettledBusinessObject
		Public Class PassAccountStatementSettledBusinessObject
			Inherits StiBusinessObject
			Public Sub New()
				MyBase.New(vbCrLf & "            ", "PassAccountStatementSettled", "PassAccountStatementSettled", "8e351451a2ce446e9cf66d2da24bd07a")
			End Sub

			Public Overridable ReadOnly Property SystemDate() As DateTime
				Get
					' The raw cell value goes through StiReport.ChangeType to DateTime before
					' CDate, so a source value of another type is converted rather than cast
					' directly.
					Return CDate(StiReport.ChangeType(Me("SystemDate"), GetType(DateTime), True))
				End Get
			End Property
			Public Overridable ReadOnly Property TransactionNumber() As Object
				Get
					' Returned exactly as the data source supplies it, with no conversion, so
					' callers must handle whatever runtime type is present.
					Return Me("TransactionNumber")
				End Get
			End Property
			Public Overridable ReadOnly Property Transaction_Product() As String
				Get
					Return CType(StiReport.ChangeType(Me("Transaction_Product"), GetType(String), True), String)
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
			Public Overridable ReadOnly Property SettledPositionPandL() As Decimal
				Get
					' Converted to Decimal the same way as the date column, to match the column
					' type declared in the parent constructor.
					Return CDec(StiReport.ChangeType(Me("SettledPositionPandL"), GetType(Decimal), True))
				End Get
			End Property
			Public Overridable ReadOnly Property Commission() As Decimal
				Get
					Return CDec(StiReport.ChangeType(Me("Commission"), GetType(Decimal), True))
				End Get
			End Property
		End Class
		''' <summary>
		''' Mirrors the settled class property for property except for its last three Decimal
		''' columns.
		''' </summary>
		Public Class PassAccountStatementNonSettledBusinessObject
			Inherits StiBusinessObject
			Public Sub New()
				MyBase.New(vbCrLf & "            ", "PassAccountStatementNonSettled", "PassAccountStatementNonSettled", "8e351451a2ce44008cf66d2da24bd07a")
			End Sub

			Public Overridable ReadOnly Property SystemDate() As DateTime
				Get
					Return CDate(StiReport.ChangeType(Me("SystemDate"), GetType(DateTime), True))
				End Get
			End Property
			Public Overridable ReadOnly Property TransactionNumber() As Object
				Get
					Return Me("TransactionNumber")
				End Get
			End Property
			Public Overridable ReadOnly Property Transaction_Product() As String
				Get
					Return CType(StiReport.ChangeType(Me("Transaction_Product"), GetType(String), True), String)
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
					Return CDec(StiReport.ChangeType(Me("NowPrice"), GetType(Decimal), True))
				End Get
			End Property
			Public Overridable ReadOnly Property Interest() As Decimal
				Get
					Return CDec(StiReport.ChangeType(Me("Interest"), GetType(Decimal), True))
				End Get
			End Property
			Public Overridable ReadOnly Property pandl() As Decimal
				Get
					' The lowercase name must match the "pandl" column string exactly as declared
					' in the parent constructor.
					Return CDec(StiReport.ChangeType(Me("pandl"), GetType(Decimal), True))
				End Get
			End Property
		End Class
	End Class
End Class
