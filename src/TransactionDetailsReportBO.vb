' Exposes three descriptive text columns of a transaction details report row and loads those rows
' from xx_SHD_TransactionDetails. Each property reads its value from the current row by column
' name. GetCustomBindablePropertyDescriptors registers the same three names so that data binding
' can see them. FillByTypeIncludingSelection builds one SQL string from a record-type condition
' plus the shared selection clause, then fills the table.
Option Strict On
Option Explicit On
Option Infer Off

Imports MicroFour.StrataFrame.Business
Imports MicroFour.StrataFrame.UI.Windows.Forms
Imports GTS.Library.Common

Partial Public Class TransactionDetailsReportBO

#Region "Property Declarations"
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
   System.ComponentModel.Browsable(False), _
   BusinessFieldDisplayInEditor(), _
   System.ComponentModel.Description("AccountGoupDesc")> _
    Public ReadOnly Property AccountGoupDesc() As String
        Get
            ' The column must hold a string, because CType on a DBNull value throws instead of
            ' returning Nothing; the same holds for the other two properties.
            Return CType(CurrentRow("AccountGoupDesc"), String)

        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
   System.ComponentModel.Browsable(False), _
   BusinessFieldDisplayInEditor(), _
   System.ComponentModel.Description("AccountDesc")> _
    Public ReadOnly Property AccountDesc() As String
        Get
            Return CType(CurrentRow("AccountDesc"), String)

        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
   System.ComponentModel.Browsable(False), _
   BusinessFieldDisplayInEditor(), _
   System.ComponentModel.Description("TaxDescription")> _
    Public ReadOnly Property TaxDescription() As String
        Get
            Return CType(CurrentRow("TaxDescription"), String)

        End Get
    End Property

#End Region

#Region "Public Code"
    ''' <summary>
    ''' Defaults to All, which adds no record-type condition. Every other type maps to a record code
    ''' from BusinessSettings, quoted through dQuote. Only transactions dated in the saved period selection are read.
    ''' </summary>
    Public Overloads Sub FillByTypeIncludingSelection(Optional ByVal recordType As TransactionBO.FenlaBexTransactionTypes = TransactionBO.FenlaBexTransactionTypes.All)
        Dim sqlstring As String = ""
        Dim recordTypeFilter As String = ""
        sqlstring = "SELECT * FROM xx_SHD_TransactionDetails"

        ' Both branches end with a WHERE condition, so BusinessSettings.TransactionSelectionClause
        ' is always appended after an existing condition.
        If recordType <> TransactionBO.FenlaBexTransactionTypes.All Then
            Select Case recordType
                Case TransactionBO.FenlaBexTransactionTypes.Expense
                    recordTypeFilter = dQuote(BusinessSettings.RecordCodeExpense)
                Case TransactionBO.FenlaBexTransactionTypes.Income
                    recordTypeFilter = dQuote(BusinessSettings.RecordCodeIncome)
                Case TransactionBO.FenlaBexTransactionTypes.UnpaidInvoice
                    recordTypeFilter = dQuote(BusinessSettings.RecordCodeIncomePending)
            End Select
            ' For Income the query becomes the SELECT followed by " WHERE RecordType = ", the
            ' quoted income record code, and then the selection clause.
            recordTypeFilter = " WHERE RecordType = " & recordTypeFilter
        Else
            recordTypeFilter = " WHERE 1 = 1"
        End If

        sqlstring = sqlstring & recordTypeFilter & BusinessSettings.TransactionSelectionClause
        Try
            ' The fill loads every row the query returns into this business object's data table.
            Me.FillDataTable(sqlstring) 'Dump everything that we just fetched.
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, so callers see the fill failure
            ' unchanged.
            Throw
        End Try
    End Sub

#End Region

#Region "Private Code"

    Private Sub InitializeEventHandlers()
        ' Both handlers attach to base-class events and have effect only once this method has run.
        AddHandler MyBase.CheckRulesOnCurrentRow, AddressOf TransactionDetailsReportBOCheckRulesOnCurrentRow
        AddHandler MyBase.SetDefaultValues, AddressOf TransactionDetailsReportBOSetDefaultValues
    End Sub

    ''' <summary>
    ''' The body is empty, so no validation rules are checked on the current row.
    ''' </summary>
    Private Sub TransactionDetailsReportBOCheckRulesOnCurrentRow(ByVal e As MicroFour.StrataFrame.Business.CheckRulesEventArgs)
    End Sub

    ''' <summary>
    ''' The body is empty, so new rows get no default values here.
    ''' </summary>
    Private Sub TransactionDetailsReportBOSetDefaultValues()
    End Sub

    ''' <summary>
    ''' The three names listed here must match the read-only properties above, because each
    ''' descriptor is resolved by name on this type.
    ''' </summary>
    Protected Overrides Function GetCustomBindablePropertyDescriptors() As MicroFour.StrataFrame.Business.FieldPropertyDescriptor()
        ' Custom Descriptor Goes Here
        Dim descriptors As New List(Of MicroFour.StrataFrame.Business.FieldPropertyDescriptor)()
        ' Add Codes for Custom Field Properties Descriptors
        descriptors.Add(New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("AccountGoupDesc", GetType(FenlaBex.Business.TransactionDetailsReportBO)))
        descriptors.Add(New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("AccountDesc", GetType(FenlaBex.Business.TransactionDetailsReportBO)))
        descriptors.Add(New MicroFour.StrataFrame.Business.ReflectionPropertyDescriptor("TaxDescription", GetType(FenlaBex.Business.TransactionDetailsReportBO)))

        Return descriptors.ToArray()
    End Function
#End Region


End Class
