Imports MicroFour.StrataFrame.Data

''' <summary>Saves an account group with two accounts, a tax code and transactions on them.</summary>
Friend Module TransactionReportsData

    ''' <summary>
    ''' Each entry becomes an account-group-3, GST transaction dated 1 Aug 2023, which is month 8 of
    ''' tax year 2024. All of them are queued on one object and written by a single Save. The group,
    ''' accounts and tax code are inserted without checking for them. Each caller therefore sits in
    ''' its own class, with its own freshly loaded schema, and calls this once.
    ''' </summary>
    Friend Sub SaveTransactions(ParamArray entries As (RecordType As String, AccountCode As String, Gross As Double)())
        Dim groups As New AccountGroupBO
        groups.NewRow()
        groups.AccountGroup = "3"
        groups.Description = "Primary production expenses"
        Assert.Equal(SaveUndoResult.Success, groups.Save())
        Dim accounts As New AccountBO
        ' Item1 is the account code and Item2 its description. Both accounts are set to 100 %
        ' business.
        For Each account In {("FUEL", "Fuel"), ("FEED", "Stock feed")}
            accounts.NewRow()
            accounts.AccountGroup = "3"
            accounts.AccountCode = account.Item1
            accounts.Description = account.Item2
            accounts.DefaultBusinessPercent = 100
        Next
        Assert.Equal(SaveUndoResult.Success, accounts.Save())
        Dim tax As New TaxCodeBO
        tax.NewRow()
        tax.TaxCode = "GST"
        tax.TaxDescription = "Goods and services tax"
        tax.TaxPercent = 10
        Assert.Equal(SaveUndoResult.Success, tax.Save())

        Dim t As New TransactionBO
        For Each entry In entries
            t.NewRow()
            t.RecordType = entry.RecordType
            t.TransactionDate = #8/1/2023#
            t.AccountGroup = "3"
            t.TaxCode = "GST"
            t.AccountCode = entry.AccountCode
            t.GrossAmt = entry.Gross
        Next
        Assert.Equal(SaveUndoResult.Success, t.Save())
    End Sub

End Module

''' <summary>
''' This class has a separate fixture from the report tests below, so each gets the schema afresh
''' before SaveTransactions inserts the same group and codes.
''' </summary>
Public Class TransactionSearchTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub SearchListShowsAccountGroupAndAmounts()
        SaveTransactions(("O", "FUEL", 110), ("O", "FEED", 220))
        Dim search As New TransactionSearchBO
        search.FillAll()
        Assert.Equal(2, search.Count)
        ' The fill itself is not relied on for order. Sorting by GrossAmt puts the 110 fuel row
        ' first and the 220 feed row second.
        search.Sort = "GrossAmt"
        ' The search rows carry the account and group descriptions. With no split lines,
        ' GrossAndSplitAmt equals the gross amount.
        Assert.Equal(("Fuel", "Primary production expenses", 110.0), (search.AccountDesc, search.AccountGroupDesc, search.GrossAndSplitAmt.Value))
        search.MoveNext()
        Assert.Equal(("Stock feed", "Primary production expenses", 220.0), (search.AccountDesc, search.AccountGroupDesc, search.GrossAndSplitAmt.Value))
    End Sub

End Class

Public Class TransactionDetailsReportTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub ReportGivesOneTypeOrAllOfTheSavedSelection()
        ' One income of 330 and expenses of 110 and 220 all fall on 1 Aug 2023.
        SaveTransactions(("I", "FUEL", 330), ("O", "FUEL", 110), ("O", "FEED", 220))
        Dim selection As New SelectionBO
        selection.FillAll()
        ' Month 8 of tax year 2024 is August 2023. The selection is saved because the report fill
        ' reads the saved selection, not this object.
        selection.PeriodOption = PeriodBO.FenlaBexPeriodTypes.Month
        selection.CurrentTaxYear = 2024
        selection.PeriodMonthNumber = 8
        Assert.Equal(SaveUndoResult.Success, selection.Save())
        ' An expense of September, outside the selected August, is left out.
        Dim outside As New TransactionBO
        outside.NewRow()
        outside.RecordType = "O"
        outside.TransactionDate = #9/1/2023#
        outside.AccountGroup = "3"
        outside.AccountCode = "FUEL"
        outside.GrossAmt = 55
        Assert.Equal(SaveUndoResult.Success, outside.Save())
        Dim report As New TransactionDetailsReportBO
        ' For Expense only the two August expenses come back. The income is a different type and
        ' the September expense lies outside the month.
        report.FillByTypeIncludingSelection(TransactionBO.FenlaBexTransactionTypes.Expense)
        Assert.Equal(2, report.Count)
        report.Sort = "GrossAmt"
        ' Tax description comes from the GST code joined in. The property name AccountGoupDesc is
        ' used as declared.
        Assert.Equal(("Primary production expenses", "Fuel", "Goods and services tax"), (report.AccountGoupDesc, report.AccountDesc, report.TaxDescription))
        report.MoveNext()
        Assert.Equal("Stock feed", report.AccountDesc)
        ' With no type, all types within the selection are returned: the income and both August
        ' expenses, but still not September.
        report.FillByTypeIncludingSelection()
        Assert.Equal(3, report.Count)
    End Sub

End Class
