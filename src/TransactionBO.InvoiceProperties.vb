' Exposes the columns of the business object's current data row as typed properties, converting
' between database nulls and .NET values in both directions. Each getter reads `CurrentRow` and
' maps `DBNull` to `String.Empty` or `Nothing`; the Boolean getters instead expect a stored value.
' Each setter compares the incoming value with the cell before writing it, always writes the cell,
' and then raises `RaiseFieldPropertyChangedEvent` with the matching `TransactionBOFieldNames`
' member only if the comparison found a difference. Every property reads and writes whichever row
' is current, so callers must position the object on the intended row before using these members.
Option Strict On
Option Explicit On
Option Infer Off

Imports GTS.Base
Imports GTS.BLException
Imports FenlaBex.Base
Imports FenlaBex.Base.Datasets.TransactionDataSet
Imports MicroFour.StrataFrame.Data
Imports MicroFour.StrataFrame.Business
Imports GTS.Library


Partial Public Class TransactionBO
	Inherits MicroFour.StrataFrame.Business.BusinessLayer


	'''<summary>
	''' Maps to Transaction.TransactionDesc
	''' </summary>
	<System.ComponentModel.Description("TransactionDesc")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property TransactionDesc() As String
		Get
			' A null cell reads as `String.Empty`, so callers cannot tell a null column from one
			' holding an empty string; the setter below never stores an empty string, which keeps
			' the two cases from arising together.
			Dim value As Object = CurrentRow("TransactionDesc")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			' The change test has to run before the write, because it compares against the old
			' cell value that the assignment below overwrites.
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' VB's `<>` treats `Nothing` as equal to `String.Empty`, so both a null reference and
			' `""` take the null branch and end up stored as `DBNull`.
			If Value <> String.Empty Then
				' `Object.Equals` on the boxed cell is an exact, case-sensitive string match, so
				' changing "abc" to "ABC" counts as a change; a `DBNull` cell never equals a
				' non-empty string, so filling a null column always reports a change.
				If Not row("TransactionDesc").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("TransactionDesc").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				' Example: the cell holds "X" and the value is "", so changed becomes `True` and
				' the cell is cleared to `DBNull`; if the cell was already `DBNull`, changed stays
				' `False`.
				changed = True
			End If

			' The cell is written even when nothing changed; only the event depends on the
			' comparison.
			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("TransactionDesc") = Value
			Else
				row("TransactionDesc") = DBNull.Value
			End If

			' The event fires after the write, so handlers that read `TransactionDesc` see the new
			' value; assigning the same text again raises nothing.
			If changed Then
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.TransactionDesc))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.Ref
	''' </summary>
	<System.ComponentModel.Description("Ref")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property Ref() As String
		Get
			' Same null mapping as `TransactionDesc`: a null `Ref` column reads as an empty
			' string.
			Dim value As Object = CurrentRow("Ref")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' Setting `Nothing` or "" on a `Ref` cell that is already `DBNull` leaves changed
			' `False`, so clearing an empty field raises no event.
			If Value <> String.Empty Then
				If Not row("Ref").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("Ref").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("Ref") = Value
			Else
				row("Ref") = DBNull.Value
			End If

			If changed Then
				' Raised only when the stored `Ref` actually differs from the previous cell
				' content.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.Ref))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.InvoiceNumber
	''' </summary>
	<System.ComponentModel.Description("InvoiceNumber")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property InvoiceNumber() As String
		Get
			' A null `InvoiceNumber` reads as `String.Empty`; `CType` converts any non-null cell
			' content to its string form.
			Dim value As Object = CurrentRow("InvoiceNumber")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value <> String.Empty Then
				' The cell value is compared as an object, so a differing type in the cell, even
				' with the same text, counts as a change.
				If Not row("InvoiceNumber").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("InvoiceNumber").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("InvoiceNumber") = Value
			Else
				row("InvoiceNumber") = DBNull.Value
			End If

			If changed Then
				' Listeners get `TransactionBOFieldNames.InvoiceNumber`, which identifies which
				' field of the row moved.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.InvoiceNumber))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.InvoiceDate
	''' </summary>
	<System.ComponentModel.Description("InvoiceDate")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property InvoiceDate() As DateTime?
		Get
			' A null cell reads as `Nothing`, so callers must check `HasValue` before using the
			' date.
			Dim value As Object = CurrentRow("InvoiceDate")
			If value Is DBNull.Value Then
				Return Nothing
			Else
				Return CType(value, DateTime)
			End If
		End Get
		Set(ByVal Value As DateTime?)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' `Nothing` means unknown here, rather than a sentinel date such as
			' `DateTime.MinValue`.
			If Value.HasValue Then
				' `Value.Value` is boxed as `DateTime`, and `Equals` matches only a boxed
				' `DateTime` with the same ticks, so a cell holding an equal date is left as
				' unchanged.
				If Not row("InvoiceDate").Equals(Value.Value) Then
					changed = True
				End If
			ElseIf Not row("InvoiceDate").Equals(DBNull.Value) Then  'Would also work for SqlDateTime.Null as a check
				changed = True
			End If

			If Value.HasValue Then  'So we allow setting back to Nothing or 'unknown'
				row("InvoiceDate") = Value.Value
			Else
				row("InvoiceDate") = DBNull.Value
			End If

			' Raised when a date is set, replaced, or cleared to `DBNull`.
			If changed Then
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.InvoiceDate))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.CustomerID
	'''</summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<System.ComponentModel.Description("CustomerID")>
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(false)>
	Public Property CustomerID() As Integer?
		Get
			' A null `CustomerID` reads as `Nothing`, so a missing customer link is distinct from
			' any numeric ID, including zero.
			Dim value As Object = CurrentRow("CustomerID")
			If value Is DBNull.Value Then
				Return Nothing
			Else
				Return CType(value, Int32)
			End If
		End Get
		Set(ByVal Value As Integer?)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value.HasValue Then
				' The boxed `Integer` equals the cell only when the cell holds an `Int32` with the
				' same number; for example, cell 42 and value 42 give changed `False`.
				If Not row("CustomerID").Equals(Value.Value) Then
					changed = True
				End If
			ElseIf Not row("CustomerID").Equals(DBNull.Value) Then  'Would also work for SqlInt32.Null as a check
				changed = True
			End If

			If Value.HasValue Then  'So we allow setting back to Nothing or 'unknown'
				' Assigning 0 stores 0 and does not clear the link; only a value without
				' `HasValue` stores `DBNull`.
				row("CustomerID") = Value.Value
			Else
				row("CustomerID") = DBNull.Value
			End If

			If changed Then
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.CustomerID))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.CustomerName
	''' </summary>
	<System.ComponentModel.Browsable(false)> _
	<System.ComponentModel.Description("CustomerName")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	Public Property CustomerName() As String
		Get
			' Null and empty both read as `String.Empty` for `CustomerName`.
			Dim value As Object = CurrentRow("CustomerName")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' Leading or trailing spaces are kept, so "Bob " differs from "Bob" and counts as a
			' change.
			If Value <> String.Empty Then
				If Not row("CustomerName").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("CustomerName").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("CustomerName") = Value
			Else
				row("CustomerName") = DBNull.Value
			End If

			If changed Then
				' Raised after `CustomerName` has been written, with the `CustomerName` field
				' identifier.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.CustomerName))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.ContactName
	''' </summary>
	<System.ComponentModel.Description("ContactName")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property ContactName() As String
		Get
			' A null `ContactName` cell reads as an empty string.
			Dim value As Object = CurrentRow("ContactName")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value <> String.Empty Then
				' An exact object comparison decides whether `ContactName` changed.
				If Not row("ContactName").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("ContactName").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("ContactName") = Value
			Else
				row("ContactName") = DBNull.Value
			End If

			If changed Then
				' No event is raised when the same `ContactName` is assigned again.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.ContactName))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.ContactTitle
	''' </summary>
	<System.ComponentModel.Description("ContactTitle")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property ContactTitle() As String
		Get
			' A null `ContactTitle` cell reads as an empty string.
			Dim value As Object = CurrentRow("ContactTitle")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' An empty or `Nothing` title goes to the null branch and is stored as `DBNull`.
			If Value <> String.Empty Then
				If Not row("ContactTitle").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("ContactTitle").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("ContactTitle") = Value
			Else
				row("ContactTitle") = DBNull.Value
			End If

			If changed Then
				' Raised only for a real change to `ContactTitle`.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.ContactTitle))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.Address
	''' </summary>
	<System.ComponentModel.Description("Address")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property Address() As String
		Get
			' A null `Address` reads as `String.Empty`; the text is returned as stored, with no
			' trimming.
			Dim value As Object = CurrentRow("Address")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' Any non-empty address, even whitespace only, is stored as given rather than as
			' `DBNull`.
			If Value <> String.Empty Then
				If Not row("Address").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("Address").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("Address") = Value
			Else
				row("Address") = DBNull.Value
			End If

			If changed Then
				' Handlers receive `TransactionBOFieldNames.Address` after the cell holds the new
				' text.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.Address))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.City
	''' </summary>
	<System.ComponentModel.Description("City")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property City() As String
		Get
			' A null `City` reads as an empty string.
			Dim value As Object = CurrentRow("City")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value <> String.Empty Then
				' A case-sensitive comparison decides whether `City` changed.
				If Not row("City").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("City").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("City") = Value
			Else
				row("City") = DBNull.Value
			End If

			If changed Then
				' Raised only when the `City` cell content differed before the write.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.City))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.State
	''' </summary>
	<System.ComponentModel.Description("State")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property State() As String
		Get
			' A null `State` reads as an empty string.
			Dim value As Object = CurrentRow("State")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' Clearing `State` stores `DBNull`, not "".
			If Value <> String.Empty Then
				If Not row("State").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("State").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("State") = Value
			Else
				row("State") = DBNull.Value
			End If

			If changed Then
				' Raised with the `State` field identifier after the write.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.State))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.PostCode
	''' </summary>
	<System.ComponentModel.Description("PostCode")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property PostCode() As String
		Get
			' A null `PostCode` reads as an empty string, and the code is returned as stored text.
			Dim value As Object = CurrentRow("PostCode")
			If value Is DBNull.Value Then
				Return String.Empty
			Else
				Return CType(value, String)
			End If
		End Get
		Set(ByVal Value As String)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value <> String.Empty Then
				' The comparison is textual and exact, so "0123" and "123" are different values.
				If Not row("PostCode").Equals(Value) Then
					changed = True
				End If
			ElseIf Not row("PostCode").Equals(DBNull.Value) Then  'Would also work for SqlString.Null as a check
				changed = True
			End If

			If Value <> String.Empty Then  'So we allow setting back to the empty string.
				row("PostCode") = Value
			Else
				row("PostCode") = DBNull.Value
			End If

			If changed Then
				' Raised only when the `PostCode` cell actually changed.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.PostCode))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.Capital
	''' </summary>
	<System.ComponentModel.Description("Capital")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property Capital() As Boolean
		Get
			' The getter has no `DBNull` check: converting a null cell to `Boolean` throws
			' `InvalidCastException`, so the column must hold a value before it is read.
			Return CType(CurrentRow("Capital"), Boolean)

		End Get
		Set(ByVal Value As Boolean)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Not row("Capital").Equals(Value) Then
				' `Case Else` is the only branch and is always taken, so changed simply records
				' that the stored value differed from `Value`.
				Select Case True
					Case Else
						changed = True
				End Select
			End If
			' A `Boolean` argument cannot be `Nothing`, so this setter never stores `DBNull`; a
			' null cell becomes `True` or `False` and reports a change.
			row("Capital") = Value

			If changed Then
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.Capital))
			End If
		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.Export
	''' </summary>
	<System.ComponentModel.Description("Export")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()>
	<System.ComponentModel.Browsable(false)>
	Public Property Export() As Boolean
		Get
			' Like `Capital`, this getter throws on a null cell, because `CType` cannot turn
			' `DBNull` into a `Boolean`.
			Return CType(CurrentRow("Export"), Boolean)

		End Get
		Set(ByVal Value As Boolean)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			' A `DBNull` cell never equals a boxed `Boolean`, so the first assignment to a null
			' cell always counts as a change.
			If Not row("Export").Equals(Value) Then
				Select Case True
					Case Else
						changed = True
				End Select
			End If
			' The cell is written unconditionally, and the event below depends only on the earlier
			' comparison.
			row("Export") = Value

			If changed Then
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.Export))
			End If
		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.SplitTotalAmt
	''' </summary>
	<System.ComponentModel.Description("SplitTotalAmt")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property SplitTotalAmt() As Double?
		Get
			' A null cell reads as `Nothing`, which is distinct from a total of 0.
			Dim value As Object = CurrentRow("SplitTotalAmt")
			If value Is DBNull.Value Then
				Return Nothing
			Else
				Return CType(value, Double)
			End If
		End Get
		Set(ByVal Value As Double?)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value.HasValue Then
				' The unrounded value is compared with the stored rounded one: if the cell holds
				' 10.5 and 10.499 is assigned, they differ, so changed is `True` even though
				' 10.499 rounds back to the stored 10.5.
				If Not row("SplitTotalAmt").Equals(Value.Value) Then
					changed = True
				End If
			ElseIf Not row("SplitTotalAmt").Equals(DBNull.Value) Then  'Would also work for SqlDouble.Null as a check
				changed = True
			End If

			If Value.HasValue Then  'So we allow setting back to Nothing or 'unknown'
				' `Math.Round` with two digits uses round-half-to-even by default, so 0.125 is
				' stored as 0.12; only the rounded amount reaches the row.
				row("SplitTotalAmt") = Math.Round(Value.Value, 2)
			Else
				row("SplitTotalAmt") = DBNull.Value
			End If

			If changed Then
				' The event can fire even when rounding leaves the stored amount the same, as
				' traced above.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.SplitTotalAmt))
			End If

		End Set
	End Property

	'''<summary>
	''' Maps to Transaction.GrossAmt
	''' </summary>
	<System.ComponentModel.Description("GrossAmt")>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	<MicroFour.StrataFrame.UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
	<System.ComponentModel.Browsable(false)> _
	Public Property GrossAmt() As Double?
		Get
			' A null `GrossAmt` reads as `Nothing`, so an unknown amount is distinct from 0.
			Dim value As Object = CurrentRow("GrossAmt")
			If value Is DBNull.Value Then
				Return Nothing
			Else
				Return CType(value, Double)
			End If
		End Get
		Set(ByVal Value As Double?)
			Dim changed As Boolean = False
			Dim row As DataRow = CurrentRow
			If Value.HasValue Then
				' Change detection uses the unrounded argument: with 5.0 stored, assigning 5.004
				' reports a change, and the amount stored is again 5.0.
				If Not row("GrossAmt").Equals(Value.Value) Then
					changed = True
				End If
			ElseIf Not row("GrossAmt").Equals(DBNull.Value) Then  'Would also work for SqlDouble.Null as a check
				changed = True
			End If

			If Value.HasValue Then  'So we allow setting back to Nothing or 'unknown'
				' Stored to two decimal places with round-half-to-even, so 1.005 stays as given by
				' the floating-point input and 0.125 becomes 0.12.
				row("GrossAmt") = Math.Round(Value.Value, 2)
			Else
				row("GrossAmt") = DBNull.Value
			End If

			If changed Then
				' Handlers reading `GrossAmt` here get the rounded stored value, not the argument
				' passed in.
				RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.GrossAmt))
			End If

		End Set
	End Property

End Class
