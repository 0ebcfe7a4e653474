''' <summary>
''' Returns system variables, plus derived variables and functions
''' </summary>
Public MustInherit Class BusinessSettings

#Region " Members: Public"
    ''' <summary>The type of database to connect to.</summary>
    Public Shared Property DatabaseType() As GTS.Library.Common.DatabaseTypes

#End Region

#Region " Members: Private"

    ''' <summary>
    ''' These three codes must stay distinct, because both mapping methods below select on them.
    ''' </summary>
    Private Const _RECORD_CODE_INCOME As String = "I"
    Private Const _RECORD_CODE_EXPENSE As String = "O"
    Private Const _RECORD_CODE_INCPEND As String = "P"

    Private Const _TAXCODE_EXCLUSION As String = "XCL"
    Private Const _TAXCODE_TAXFREE As String = "FRE"
    Private Const _TAXCODE_INPUT As String = "INP"

    Private Const _SPLIT_TRANSACTION_CODE As String = "xxxx"

    Private Const _SPLIT_TRANSACTION_DESCRIPTION As _
              String = "<Split Transaction>"

#End Region

#Region " Members: Defaults"

    Public Shared ReadOnly Property DefPeriodMonth() As Short
        Get
            ' Month of the local clock, 1 to 12.
            Return Month(Now)
        End Get
    End Property
    Public Shared ReadOnly Property DefTaxYear() As Short
        Get

            'What year are we on...
            Dim _TransactionBO As New TransactionBO
            Dim _taxyear As Short

            ' Every read of this property runs database queries, so callers that need the value
            ' more than once should keep it. The latest income transaction decides the year;
            ' expenses and unpaid invoices are not looked at.
            _TransactionBO.FillByMaxTransactionDate(TransactionBO.FenlaBexTransactionTypes.Income)

            If _TransactionBO.TransactionDate IsNot Nothing Then
                _taxyear = SelectionBO.GetTaxYearFromDate(_TransactionBO.TransactionDate.Value)
            Else

                ' Fallback order: the tax year for today if it is set up, else the highest tax
                ' year set up. If no tax year exists at all, today's tax year is returned anyway.
                Dim _TaxyearBO As New TaxYearBO

                _taxyear = SelectionBO.GetTaxYearFromDate(Now)

                'Or If we don't have any income yet, 
                'Year this year... this tax year should already be setup.

                _TaxyearBO.FillDataTable("taxyear=" & _taxyear)
                If _TaxyearBO.Count > 0 Then
                    ' Takes the first column of the first row.
                    _taxyear = GTS.Library.Common.NullSafeInteger(_TaxyearBO.CurrentDataTable.Rows(0).Item(0), -1)
                Else
                    'Regress a year...
                    _TaxyearBO.FillDataTable("1=1 ORDER BY taxyear DESC")
                    If _TaxyearBO.Count > 0 Then
                        _taxyear = GTS.Library.Common.NullSafeInteger(_TaxyearBO.CurrentDataTable.Rows(0).Item(0), -1)
                    End If
                End If

                ' Disposed only on this branch because it is created only here.
                _TaxyearBO.Dispose()

            End If

            _TransactionBO.Dispose()
            Return _taxyear
        End Get
    End Property
    ''' <summary>
    ''' The condition that limits transactions to the saved period selection (SelectionBO), for
    ''' appending to a transaction query: it starts with a space and its own joining keyword.
    ''' </summary>
    Public Shared ReadOnly Property TransactionSelectionClause() As String
        Get
            Return " AND TransactionDate BETWEEN (SELECT PeriodStart FROM dbo.[" & SelectionBO.TABLE_NAME & "] WHERE ID = 1)" _
                & " AND (SELECT PeriodEnd FROM dbo.[" & SelectionBO.TABLE_NAME & "] WHERE ID = 1)"
        End Get
    End Property
    Public Shared ReadOnly Property DefPeriodQtr() As Short
        Get
            Return 1
        End Get
    End Property

    Public Shared ReadOnly Property ExclusionTaxCode() As String
        Get
            Return _TAXCODE_EXCLUSION
        End Get
    End Property
    Public Shared ReadOnly Property InputTaxCode() As String
        Get
            Return _TAXCODE_INPUT
        End Get
    End Property
    Public Shared ReadOnly Property TaxFreeTaxCode() As String
        Get
            Return _TAXCODE_TAXFREE
        End Get
    End Property

    Public Shared ReadOnly Property DefPeriodOption() As FenlaBex.Business.PeriodBO.FenlaBexPeriodTypes
        Get
            Return FenlaBex.Business.PeriodBO.FenlaBexPeriodTypes.Year
        End Get
    End Property

    Public Shared ReadOnly Property RecordCodeIncome() As String
        Get
            Return _RECORD_CODE_INCOME
        End Get
    End Property
    Public Shared ReadOnly Property RecordCodeIncomePending() As String
        Get
            Return _RECORD_CODE_INCPEND
        End Get
    End Property
    Public Shared ReadOnly Property RecordCodeExpense() As String
        Get
            Return _RECORD_CODE_EXPENSE
        End Get
    End Property

#End Region

#Region " Members: Maximums"

    ''' <summary>Represents the maximum amount the system will allow</summary>
    Public Shared ReadOnly Property MaximumAmount() As Integer
        Get
            ' Eight nines fit well inside Integer, and MinimumAmount mirrors this value.
            Return 99999999
        End Get
    End Property

    ''' <summary>
    ''' Represents the minimum amount the system will allow.  This only applies to the
    ''' detail trancsaction which will represent the total amount, i.e. split transaction kitties.
    ''' </summary>
    Public Shared ReadOnly Property MinimumAmount() As Integer
        Get
            Return -99999999
        End Get
    End Property

    Public Shared ReadOnly Property SplitTransactionCode() As String
        Get
            Return _SPLIT_TRANSACTION_CODE
        End Get
    End Property
    Public Shared ReadOnly Property SplitTransactionDescription() As String
        Get
            Return _SPLIT_TRANSACTION_DESCRIPTION
        End Get
    End Property


#End Region

#Region " Constructors"


#End Region

#Region " Methods"

    ''' <summary>
    ''' Get the corresponding record type for the corresponding fenlabex transaction type
    ''' </summary>
    ''' <returns>A string value containing a record type.  Will be empty string if no match</returns>
    Public Shared Function GetRecordCodeFromTransactionType(ByVal transType As TransactionBO.FenlaBexTransactionTypes) As String


        ' Any other transaction type gives an empty string, so callers must treat empty as "no
        ' record code".
        Select Case transType
            Case TransactionBO.FenlaBexTransactionTypes.Expense
                Return _RECORD_CODE_EXPENSE
            Case TransactionBO.FenlaBexTransactionTypes.Income
                Return _RECORD_CODE_INCOME
            Case TransactionBO.FenlaBexTransactionTypes.UnpaidInvoice
                Return _RECORD_CODE_INCPEND
            Case Else
                Return String.Empty
        End Select

    End Function

    Public Shared Function GetRecordTypeDescription(ByVal recordType As String) As String

        ' Unknown or empty codes give an empty description rather than an error.
        Select Case recordType
            Case RecordCodeExpense
                Return ("Expenses")
            Case RecordCodeIncome
                Return ("Income")
            Case RecordCodeIncomePending
                Return ("Unpaid Invoices")
            Case Else
                Return ""
        End Select

    End Function

#End Region

#Region " Methods: Private"

#End Region

End Class
