''' <summary>
''' Checks how transaction types map to one-letter record codes and how those codes map to
''' descriptions. Expense gives "O" and "Expenses", income gives "Income", and unpaid invoice gives
''' "Unpaid Invoices". The All type gives an empty code, and an unknown code such as "Z" gives an
''' empty description. No database fixture is used, because these are plain lookups.
''' </summary>
Public Class BusinessSettingsTests

    <Fact>
    Public Sub RecordCodesMapToTransactionTypesAndDescriptions()
        Dim code = BusinessSettings.GetRecordCodeFromTransactionType(TransactionBO.FenlaBexTransactionTypes.Expense)
        Assert.Equal("O", code)
        Assert.Equal("Expenses", BusinessSettings.GetRecordTypeDescription(code))
        Assert.Equal("Income", BusinessSettings.GetRecordTypeDescription(BusinessSettings.GetRecordCodeFromTransactionType(TransactionBO.FenlaBexTransactionTypes.Income)))
        Assert.Equal("Unpaid Invoices", BusinessSettings.GetRecordTypeDescription(BusinessSettings.GetRecordCodeFromTransactionType(TransactionBO.FenlaBexTransactionTypes.UnpaidInvoice)))
        Assert.Equal("", BusinessSettings.GetRecordCodeFromTransactionType(TransactionBO.FenlaBexTransactionTypes.All))
        Assert.Equal("", BusinessSettings.GetRecordTypeDescription("Z"))
    End Sub

End Class
