' Exposes the amount, tax, item and audit columns of the business object's current row as typed
' properties. Database nulls become Nothing for numbers and dates and String.Empty for text. Every
' getter reads CurrentRow by a column name taken from TransactionBOFieldNames, and every setter
' writes back to that same row. A setter first decides whether the incoming value differs from
' what the row holds, then writes it, and only then raises the field-changed event with
' TransactionBOFieldChangedEventArgs, so listeners see the new value. BusinessPercent, TaxPercent
' and TaxAmt are rounded to two decimals on write, and the gross, net and split tax amounts are
' read-only here.
#Region " Imports "

Imports System.Data.SqlTypes

Imports MicroFour.StrataFrame
Imports MicroFour.StrataFrame.Business


#End Region

Partial Public Class TransactionBO
    Inherits BusinessLayer

#Region " Table Column Properties "

#Region " GrossAmt "

    ''' <summary>
    ''' Browsable(False) keeps the property out of the standard property grid, and the Hidden
    ''' serialization setting stops the forms designer from writing its value into generated code.
    ''' The same four attributes recur on every column property below.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("GrossAmtBusiness")> _
    Public ReadOnly Property GrossAmtBusiness() As Nullable(Of Double)
        Get
            ' The column is looked up by the text of the enum member, so that name must match a
            ' column of the row's table exactly. A mismatch is not caught when compiling and only
            ' shows when the property is read.
            Dim GrossAmtBusinessValue As Object = CurrentRow(TransactionBOFieldNames.GrossAmtBusiness.ToString)
            ' The DBNull test by reference works because DBNull.Value is the single instance of
            ' its type. A null column therefore becomes an empty Nullable instead of failing in
            ' the cast below.
            If (GrossAmtBusinessValue Is DBNull.Value) Then
                Return Nothing
            Else
                ' CType from Object uses Visual Basic's runtime conversion, so a column held as
                ' another numeric type such as Decimal or Single still converts to Double here. A
                ' value that cannot be converted throws InvalidCastException.
                Return CType(GrossAmtBusinessValue, Double)
            End If
        End Get
    End Property

    ''' <summary>
    ''' No setter is declared for this amount, so these properties give no way to change it and
    ''' never raise a change event for it. It is read exactly like GrossAmtBusiness.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("GrossAmtPrivate")> _
    Public ReadOnly Property GrossAmtPrivate() As Nullable(Of Double)
        Get
            Dim GrossAmtPrivateValue As Object = CurrentRow(TransactionBOFieldNames.GrossAmtPrivate.ToString)
            If (GrossAmtPrivateValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(GrossAmtPrivateValue, Double)
            End If
        End Get
    End Property

#End Region

#Region " BusinessPercent "

    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("BusinessPercent")> _
    Public Property BusinessPercent() As Nullable(Of Double)
        Get
            Dim BusinessPercentValue As Object = CurrentRow(TransactionBOFieldNames.BusinessPercent.ToString)
            If (BusinessPercentValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(BusinessPercentValue, Double)
            End If
        End Get
        Set(ByVal Value As Nullable(Of Double))
            ' The dirty flag must be worked out before the write. Afterwards the row would already
            ' hold the new value, and every comparison would report no change.
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    ' Object.Equals on the boxed column value compares both type and value. A
                    ' stored Double 12.5 against 12.5 is no change. A DBNull in the row never
                    ' equals a number, so filling an empty field always counts as a change, and so
                    ' does a column held as a Decimal.
                    If Not .Item(TransactionBOFieldNames.BusinessPercent.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    ' Clearing to Nothing is a change only when the row is not already null.
                    ' DBNull.Value equals itself, so clearing an empty field twice raises no
                    ' second event.
                    If Not .Item(TransactionBOFieldNames.BusinessPercent.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    ' The change test above uses the value as passed, but the row receives it
                    ' rounded to two decimals with Math.Round's default to-even midpoint rule, so
                    ' 0.125 is stored as 0.12 and 0.375 as 0.38. With 12.35 stored, passing
                    ' 12.3456 still counts as a change and raises the event, although the row
                    ' keeps 12.35.
                    .Item(TransactionBOFieldNames.BusinessPercent.ToString) = Math.Round(Value.Value, 2)
                Else
                    .Item(TransactionBOFieldNames.BusinessPercent.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                ' The event is raised after the With block has written the row and only when
                ' IsDirty is set. Handlers read the new value, and assigning the same value again
                ' stays silent.
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.BusinessPercent))
            End If
        End Set
    End Property

#End Region

#Region " TaxCode "

    ''' <summary>
    ''' TaxCode is text: an empty string and Nothing both mean a null column. Between the getter and
    ''' the setter, callers never receive Nothing from this property.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("TaxCode")> _
    Public Property TaxCode() As String
        Get
            ' Returning String.Empty for a null column lets callers compare or concatenate without
            ' null checks. The cost is that an empty code and a missing one look the same when
            ' read back.
            Dim TaxCodeValue As Object = CurrentRow(TransactionBOFieldNames.TaxCode.ToString)
            If (TaxCodeValue Is DBNull.Value) Then
                Return String.Empty
            Else
                Return CType(TaxCodeValue, String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim IsDirty As Boolean = False
            With CurrentRow
                ' Visual Basic's <> treats Nothing as equal to String.Empty, so passing Nothing
                ' takes the else branch just as "" does. A string of spaces is not empty and is
                ' stored as given.
                If Value <> String.Empty Then
                    ' Equals on the boxed String is an ordinal, case-sensitive comparison, so
                    ' changing "gst" to "GST" counts as a change and raises the event.
                    If Not .Item(TransactionBOFieldNames.TaxCode.ToString).Equals(Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.TaxCode.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                ' Writing DBNull rather than "" keeps the column null, which the getter turns back
                ' into String.Empty, so a cleared code reads back the same as one never set.
                If Value <> String.Empty Then
                    .Item(TransactionBOFieldNames.TaxCode.ToString) = Value
                Else
                    .Item(TransactionBOFieldNames.TaxCode.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.TaxCode))
            End If
        End Set
    End Property

#End Region

#Region " TaxPercent "

    ''' <summary>
    ''' The attributes are listed in a different order here than on the other properties. Attribute
    ''' order carries no meaning, so the property behaves like BusinessPercent.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Description("TaxPercent")> _
    Public Property TaxPercent() As Nullable(Of Double)
        Get
            Dim TaxPercentValue As Object = CurrentRow(TransactionBOFieldNames.TaxPercent.ToString)
            If (TaxPercentValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(TaxPercentValue, Double)
            End If
        End Get
        Set(ByVal Value As Nullable(Of Double))
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    ' If the row holds 15 and 15.004 is passed, this test reports a change because
                    ' 15.004 differs from 15. After rounding, the row still holds 15.
                    If Not .Item(TransactionBOFieldNames.TaxPercent.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.TaxPercent.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    ' Rounding fixes the stored rate at two decimal places; 7.125 becomes 7.12
                    ' under the to-even midpoint rule, and 8.4567 becomes 8.46.
                    .Item(TransactionBOFieldNames.TaxPercent.ToString) = Math.Round(Value.Value, 2)
                Else
                    .Item(TransactionBOFieldNames.TaxPercent.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.TaxPercent))
            End If
        End Set
    End Property

#End Region

#Region " TaxAmt "

    ''' <summary>
    ''' Within this class TaxAmt is the only tax amount with a setter; TaxAmtPrivate and
    ''' TaxAmtBusiness below are read-only. Like the two percentages, it is rounded to two decimals
    ''' when written.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("TaxAmt")> _
    Public Property TaxAmt() As Nullable(Of Double)
        Get
            Dim TaxAmtValue As Object = CurrentRow(TransactionBOFieldNames.TaxAmt.ToString)
            If (TaxAmtValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(TaxAmtValue, Double)
            End If
        End Get
        Set(ByVal Value As Nullable(Of Double))
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    If Not .Item(TransactionBOFieldNames.TaxAmt.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.TaxAmt.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    ' Rounding before the write means a computed tax such as 3.14159 is stored as
                    ' 3.14. Any later read of TaxAmt returns the rounded figure, not the one that
                    ' was passed.
                    .Item(TransactionBOFieldNames.TaxAmt.ToString) = Math.Round(Value.Value, 2)
                Else
                    .Item(TransactionBOFieldNames.TaxAmt.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.TaxAmt))
            End If
        End Set
    End Property

#End Region

#Region " TaxAmtPrivate "

    ''' <summary>
    ''' This private-side tax amount has no setter here, so it is only read back from the row. A
    ''' null column yields Nothing, not zero.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("TaxAmtPrivate")> _
    Public ReadOnly Property TaxAmtPrivate() As Nullable(Of Double)
        Get
            Dim TaxAmtPrivateValue As Object = CurrentRow(TransactionBOFieldNames.TaxAmtPrivate.ToString)
            If (TaxAmtPrivateValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(TaxAmtPrivateValue, Double)
            End If
        End Get
    End Property

#End Region

#Region " TaxAmtBusiness "

    ''' <summary>
    ''' When summing the split amounts, callers must handle HasValue = False themselves, because a
    ''' null column is not turned into 0 here.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("TaxAmtBusiness")> _
    Public ReadOnly Property TaxAmtBusiness() As Nullable(Of Double)
        Get
            Dim TaxAmtBusinessValue As Object = CurrentRow(TransactionBOFieldNames.TaxAmtBusiness.ToString)
            If (TaxAmtBusinessValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(TaxAmtBusinessValue, Double)
            End If
        End Get
    End Property

#End Region

#Region " NetAmtPrivate "

    ''' <summary>
    ''' Nothing means the column is null, not zero. Reading .Value on it throws
    ''' InvalidOperationException, while GetValueOrDefault returns 0.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("NetAmtPrivate")> _
    Public ReadOnly Property NetAmtPrivate() As Nullable(Of Double)
        Get
            Dim NetAmtPrivateValue As Object = CurrentRow(TransactionBOFieldNames.NetAmtPrivate.ToString)
            If (NetAmtPrivateValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(NetAmtPrivateValue, Double)
            End If
        End Get
    End Property

#End Region

#Region " NetAmtBusiness "

    ''' <summary>
    ''' The value is returned as a Double whatever numeric type the row holds, through the same
    ''' runtime conversion as the gross amounts.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("NetAmtBusiness")> _
    Public ReadOnly Property NetAmtBusiness() As Nullable(Of Double)
        Get
            Dim NetAmtBusinessValue As Object = CurrentRow(TransactionBOFieldNames.NetAmtBusiness.ToString)
            If (NetAmtBusinessValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(NetAmtBusinessValue, Double)
            End If
        End Get
    End Property

#End Region

#Region " NetAmt "

    ''' <summary>
    ''' No setter and no rounding apply to NetAmt in this class. The row's value comes back
    ''' converted to Double, or Nothing for a null column.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("NetAmt")> _
    Public ReadOnly Property NetAmt() As Nullable(Of Double)
        Get
            Dim NetAmtValue As Object = CurrentRow(TransactionBOFieldNames.NetAmt.ToString)
            If (NetAmtValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(NetAmtValue, Double)
            End If
        End Get
    End Property

#End Region

#Region " Notes "

    ''' <summary>
    ''' Notes follows the TaxCode rules: clearing the text with "" or Nothing writes a null, and
    ''' reading it back yields String.Empty, so the round trip is stable.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Notes")> _
    Public Property Notes() As String
        Get
            Dim NotesValue As Object = CurrentRow(TransactionBOFieldNames.Notes.ToString)
            If (NotesValue Is DBNull.Value) Then
                Return String.Empty
            Else
                Return CType(NotesValue, String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim IsDirty As Boolean = False
            With CurrentRow
                ' Setting "" when the row already holds null is not a change, because DBNull.Value
                ' equals itself. Setting "" when the row holds "abc" is a change and writes null.
                If Value <> String.Empty Then
                    If Not .Item(TransactionBOFieldNames.Notes.ToString).Equals(Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.Notes.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value <> String.Empty Then
                    .Item(TransactionBOFieldNames.Notes.ToString) = Value
                Else
                    .Item(TransactionBOFieldNames.Notes.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.Notes))
            End If
        End Set
    End Property

#End Region

#Region " ItemCode "

    ''' <summary>
    ''' ItemCode is stored as text, with the same mapping between empty strings and null as TaxCode
    ''' and Notes.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("ItemCode")> _
    Public Property ItemCode() As String
        Get
            Dim ItemCodeValue As Object = CurrentRow(TransactionBOFieldNames.ItemCode.ToString)
            If (ItemCodeValue Is DBNull.Value) Then
                Return String.Empty
            Else
                Return CType(ItemCodeValue, String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value <> String.Empty Then
                    ' A null row value never equals a String, so the first non-empty code written
                    ' to a fresh row always marks the field dirty and raises the event.
                    If Not .Item(TransactionBOFieldNames.ItemCode.ToString).Equals(Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.ItemCode.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value <> String.Empty Then
                    .Item(TransactionBOFieldNames.ItemCode.ToString) = Value
                Else
                    .Item(TransactionBOFieldNames.ItemCode.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.ItemCode))
            End If
        End Set
    End Property

#End Region

#Region " Qty "

    ''' <summary>
    ''' Unlike the rates and TaxAmt, Qty is written without rounding, so a fractional quantity such
    ''' as 2.3333 keeps full Double precision.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("Qty")> _
    Public Property Qty() As Nullable(Of Double)
        Get
            Dim QtyValue As Object = CurrentRow(TransactionBOFieldNames.Qty.ToString)
            If (QtyValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(QtyValue, Double)
            End If
        End Get
        Set(ByVal Value As Nullable(Of Double))
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    ' The dirty test compares exact Doubles, so 2.0 and 2.0000000001 count as
                    ' different values and raise the event.
                    If Not .Item(TransactionBOFieldNames.Qty.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.Qty.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(TransactionBOFieldNames.Qty.ToString) = Value.Value
                Else
                    .Item(TransactionBOFieldNames.Qty.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.Qty))
            End If
        End Set
    End Property

#End Region

#Region " UnitPrice "

    ''' <summary>
    ''' UnitPrice is also stored unrounded. A price of 9.999 stays 9.999 in the row and is not cut
    ''' to two decimals.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("UnitPrice")> _
    Public Property UnitPrice() As Nullable(Of Double)
        Get
            Dim UnitPriceValue As Object = CurrentRow(TransactionBOFieldNames.UnitPrice.ToString)
            If (UnitPriceValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(UnitPriceValue, Double)
            End If
        End Get
        Set(ByVal Value As Nullable(Of Double))
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    If Not .Item(TransactionBOFieldNames.UnitPrice.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.UnitPrice.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    ' With no rounding, the value tested above is exactly the value stored, so the
                    ' change test and the row always agree, which is not the case for the rounded
                    ' setters.
                    .Item(TransactionBOFieldNames.UnitPrice.ToString) = Value.Value
                Else
                    .Item(TransactionBOFieldNames.UnitPrice.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.UnitPrice))
            End If
        End Set
    End Property

#End Region

#Region " InsUser "

    ''' <summary>
    ''' InsUser uses the text rules above: an empty name writes null and reads back as String.Empty.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("InsUser")> _
    Public Property InsUser() As String
        Get
            Dim InsUserValue As Object = CurrentRow(TransactionBOFieldNames.InsUser.ToString)
            If (InsUserValue Is DBNull.Value) Then
                Return String.Empty
            Else
                Return CType(InsUserValue, String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim IsDirty As Boolean = False
            With CurrentRow
                ' Only the exact empty string or Nothing maps to null here. Any other text,
                ' including whitespace, is compared and stored unchanged.
                If Value <> String.Empty Then
                    If Not .Item(TransactionBOFieldNames.InsUser.ToString).Equals(Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.InsUser.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value <> String.Empty Then
                    .Item(TransactionBOFieldNames.InsUser.ToString) = Value
                Else
                    .Item(TransactionBOFieldNames.InsUser.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.InsUser))
            End If
        End Set
    End Property

#End Region

#Region " InsDate "

    ''' <summary>
    ''' InsDate is a nullable DateTime: a null column reads as Nothing, and assigning Nothing writes
    ''' DBNull.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("InsDate")> _
    Public Property InsDate() As Nullable(Of DateTime)
        Get
            Dim InsDateValue As Object = CurrentRow(TransactionBOFieldNames.InsDate.ToString)
            If (InsDateValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(InsDateValue, DateTime)
            End If
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    ' DateTime.Equals compares ticks only and ignores Kind, so a Utc and a Local
                    ' value with the same ticks count as unchanged and raise no event.
                    If Not .Item(TransactionBOFieldNames.InsDate.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.InsDate.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    ' The DateTime is written as given, with no rounding or truncation of its time
                    ' part.
                    .Item(TransactionBOFieldNames.InsDate.ToString) = Value.Value
                Else
                    .Item(TransactionBOFieldNames.InsDate.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.InsDate))
            End If
        End Set
    End Property

#End Region

#Region " UpdUser "

    ''' <summary>
    ''' UpdUser maps an empty string or Nothing to a null column in the same way as InsUser.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("UpdUser")> _
    Public Property UpdUser() As String
        Get
            Dim UpdUserValue As Object = CurrentRow(TransactionBOFieldNames.UpdUser.ToString)
            If (UpdUserValue Is DBNull.Value) Then
                Return String.Empty
            Else
                Return CType(UpdUserValue, String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value <> String.Empty Then
                    If Not .Item(TransactionBOFieldNames.UpdUser.ToString).Equals(Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.UpdUser.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value <> String.Empty Then
                    .Item(TransactionBOFieldNames.UpdUser.ToString) = Value
                Else
                    .Item(TransactionBOFieldNames.UpdUser.ToString) = DBNull.Value
                End If
            End With
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.UpdUser))
            End If
        End Set
    End Property

#End Region

#Region " UpdDate "

    ''' <summary>
    ''' UpdDate mirrors InsDate: Nothing stands for a null column in both directions.
    ''' </summary>
    <UI.Windows.Forms.BusinessFieldDisplayInEditor()> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Description("UpdDate")> _
    Public Property UpdDate() As Nullable(Of DateTime)
        Get
            Dim UpdDateValue As Object = CurrentRow(TransactionBOFieldNames.UpdDate.ToString)
            If (UpdDateValue Is DBNull.Value) Then
                Return Nothing
            Else
                Return CType(UpdDateValue, DateTime)
            End If
        End Get
        Set(ByVal Value As Nullable(Of DateTime))
            Dim IsDirty As Boolean = False
            With CurrentRow
                If Value.HasValue Then
                    ' A null column never equals a DateTime, so the first date assigned to a row
                    ' where UpdDate is null always counts as a change.
                    If Not .Item(TransactionBOFieldNames.UpdDate.ToString).Equals(Value.Value) Then
                        IsDirty = True
                    End If
                Else
                    If Not .Item(TransactionBOFieldNames.UpdDate.ToString).Equals(DBNull.Value) Then
                        IsDirty = True
                    End If
                End If
                If Value.HasValue Then
                    .Item(TransactionBOFieldNames.UpdDate.ToString) = Value.Value
                Else
                    .Item(TransactionBOFieldNames.UpdDate.ToString) = DBNull.Value
                End If
            End With
            ' The event carries the UpdDate field identifier and is raised only after the row
            ' holds the new date, so a handler reading UpdDate sees the assigned value.
            If IsDirty Then
                RaiseFieldPropertyChangedEvent(Me, New TransactionBOFieldChangedEventArgs(TransactionBOFieldNames.UpdDate))
            End If
        End Set
    End Property

#End Region

#End Region

End Class
