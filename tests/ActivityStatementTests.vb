''' <summary>
''' Exercises ActivityStatementBO, the business object for a GST activity statement, against the
''' database that DatabaseFixture provides. FillGstValuesForCurrentPeriod totals the saved
''' transactions of the period due now into the entered G boxes. Changing an entered box recomputes
''' the boxes derived from it, and Save refuses an entered box outside BusinessSettings' minimum and
''' maximum. Shared helpers add statement rows, write Periods rows straight through MySqlConnector,
''' save the four tax codes and append transactions, and the fill, branch and report classes reuse
''' them. Each test builds its rows first, then fills or sets boxes, then checks values traced from
''' those inputs.
''' </summary>
Public Class ActivityStatementTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>
    ''' Starts a new row and sets only the period option and dates. The option is cast to Short as
    ''' the column holds it. Callers set any boxes on this current row afterwards, and can add
    ''' several rows before one Save.
    ''' </summary>
    Friend Shared Sub AddStatement(ByVal statements As ActivityStatementBO, ByVal periodOption As PeriodBO.FenlaBexPeriodTypes, ByVal periodStart As Date, ByVal periodEnd As Date)
        statements.NewRow()
        statements.PeriodOption = CShort(periodOption)
        statements.PeriodStart = periodStart
        statements.PeriodEnd = periodEnd
    End Sub

    ''' <summary>The program's setup data that no business object writes: a Periods row for each day of a period.</summary>
    Friend Shared Sub AddPeriod(ByVal firstDay As Date, ByVal lastDay As Date, ByVal paymentFrom As Date, ByVal paymentTo As Date)
        ' A non-empty FENLABEX_CONNECTION wins; otherwise the business layer's default connection
        ' string is used, so these rows reach the database that the business objects under test
        ' read.
        Dim connection = Environment.GetEnvironmentVariable("FENLABEX_CONNECTION")
        Using cn As New MySqlConnector.MySqlConnection(If(String.IsNullOrEmpty(connection), MicroFour.StrataFrame.Business.BusinessLayer.DefaultConnection, connection))
            cn.Open()
            ' Writes one Periods row per day from firstDay to lastDay inclusive, each keyed by its
            ' day and all sharing the period end and payment window; Today-40 to Today-11 is 29
            ' days apart, so offsets 0 to 29 give thirty rows.
            For offset = 0 To CInt((lastDay - firstDay).TotalDays)
                Using cmd As New MySqlConnector.MySqlCommand("INSERT INTO dbo.[Periods] ([PeriodKey], [PeriodEnd], [PaymentFrom], [PaymentTo]) VALUES (@day, @end, @from, @to)", cn)
                    cmd.Parameters.AddWithValue("@day", firstDay.AddDays(offset))
                    cmd.Parameters.AddWithValue("@end", lastDay)
                    cmd.Parameters.AddWithValue("@from", paymentFrom)
                    cmd.Parameters.AddWithValue("@to", paymentTo)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>The tax codes GST (10 %), tax free, input taxed and exclusion (0 %), through TaxCodeBO.</summary>
    Friend Shared Sub SaveTaxCodes()
        ' All four codes go into one TaxCodeBO and are saved together; only GST gets 10 percent,
        ' and each description is the code itself.
        Dim codes As New TaxCodeBO
        For Each code In {"GST", BusinessSettings.TaxFreeTaxCode, BusinessSettings.InputTaxCode, BusinessSettings.ExclusionTaxCode}
            codes.NewRow()
            codes.TaxCode = code
            codes.TaxDescription = code
            codes.TaxPercent = If(code = "GST", 10, 0)
        Next
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, codes.Save())
    End Sub

    ''' <summary>
    ''' Income goes to group 1 account SALES and every other record type to group 3 account FEED.
    ''' The same object comes back so a caller can change fields of the new row, as the split test
    ''' does.
    ''' </summary>
    Friend Shared Function NewTransaction(ByVal transactions As TransactionBO, ByVal recordType As String, ByVal day As Date, ByVal taxCode As String, ByVal gross As Double) As TransactionBO
        transactions.NewRow()
        transactions.RecordType = recordType
        transactions.TransactionDate = day
        transactions.AccountGroup = If(recordType = BusinessSettings.RecordCodeIncome, "1", "3")
        transactions.AccountCode = If(recordType = BusinessSettings.RecordCodeIncome, "SALES", "FEED")
        transactions.TaxCode = taxCode
        transactions.GrossAmt = gross
        Return transactions
    End Function

    <Fact>
    Public Sub StatementSumsTheTransactionsOfThePeriodDueNowAndSaves()
        ' The last period, whose statement is due now, and the one before it.
        AddPeriod(Today.AddDays(-40), Today.AddDays(-11), Today.AddDays(-10), Today.AddDays(10))
        ' This earlier period's payment window closed at Today-11, so only the period ending
        ' Today-11 is due now; the 2200 income dated Today-50 falls in the earlier period and
        ' stays out of G1.
        AddPeriod(Today.AddDays(-70), Today.AddDays(-41), Today.AddDays(-40), Today.AddDays(-11))
        SaveTaxCodes()
        Dim transactions As New TransactionBO
        Dim day = Today.AddDays(-20)
        ' All four transactions at Today-20 fall inside the due period: GST income 1100, tax-free
        ' income 500, input-taxed expense 550 and GST expense 220.
        NewTransaction(transactions, BusinessSettings.RecordCodeIncome, day, "GST", 1100)
        NewTransaction(transactions, BusinessSettings.RecordCodeIncome, day, BusinessSettings.TaxFreeTaxCode, 500)
        NewTransaction(transactions, BusinessSettings.RecordCodeExpense, day, BusinessSettings.InputTaxCode, 550)
        NewTransaction(transactions, BusinessSettings.RecordCodeExpense, day, "GST", 220)
        NewTransaction(transactions, BusinessSettings.RecordCodeIncome, Today.AddDays(-50), "GST", 2200)
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, transactions.Save())

        Dim statement As New ActivityStatementBO
        AddStatement(statement, PeriodBO.FenlaBexPeriodTypes.Month, Today.AddDays(-40), Today.AddDays(-11))
        statement.FillGstValuesForCurrentPeriod()
        ' What the branches give: G1 and G2 the GST income, G11 the input-taxed expense; the
        ' tax-free income and the GST expense fall in no branch.
        Assert.Equal(New Double?() {1100, 1100, 0, 0, 0, 550, 0, 0}, {statement.G1, statement.G2, statement.G3, statement.G4, statement.G10, statement.G11, statement.G13, statement.G14})
        ' Traced from these values: G5 = G2+G3+G4 = 1100, G6 = G1-G5 = 0, G8 = G6+G7 = 0 and G9 =
        ' 0; G12 = G10+G11 = 550, G16 = 0, G17 = G12-G16 = 550, G19 = G17+G18 = 550 and G20 =
        ' 550/11 = 50.
        Assert.Equal(New Double?() {1100, 0, 0, 0, 550, 0, 550, 550, 50}, {statement.G5, statement.G6, statement.G8, statement.G9, statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})
        ' G9 is 0 and G20 is 50, so the amount is their difference, 50, which is a refund because
        ' G9 does not exceed G20.
        Assert.Equal(50, statement.PaymentOrRefundAmount)
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, statement.Save())

        Dim back As New ActivityStatementBO
        ' FillByPeriod finds the saved row by period type, start and end; three of its boxes are
        ' checked to show the filled values round-trip.
        back.FillByPeriod(PeriodBO.FenlaBexPeriodTypes.Month, Today.AddDays(-40), Today.AddDays(-11))
        Assert.Equal(New Double?() {1100, 550, 50}, {back.G1, back.G11, back.G20})
    End Sub

    <Fact>
    Public Sub DerivedBoxesFollowTheEnteredOnesAndSayWhatIsOwed()
        Dim statement As New ActivityStatementBO
        statement.NewRow()
        ' G5 = G2+G3+G4 = 1100 and G6 = G1-G5 = 11000; on the other side G12 = G10+G11 = 5500.
        statement.G1 = 12100 : statement.G2 = 1000 : statement.G3 = 100 : statement.G4 = 0
        statement.G10 = 0 : statement.G11 = 5500 : statement.G13 = 0 : statement.G14 = 0

        ' G7 = -110 gives G8 = G6+G7 = 10890 and G9 = 10890/11 = 990. The input side, G17 =
        ' G12-G16 = 5500, G19 = G17+G18 = 5500 and G20 = 5500/11 = 500, does not depend on G7.
        statement.G7 = -110
        Assert.Equal(New Double?() {1100, 11000, 10890, 990}, {statement.G5, statement.G6, statement.G8, statement.G9})
        Assert.Equal(New Double?() {5500, 0, 5500, 5500, 500}, {statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})
        ' With G7 back at 0, G8 = 11000 and G9 = 1000, which exceeds G20 = 500, so 1000 - 500 =
        ' 500 is owed.
        statement.G7 = 0
        Assert.Equal(New Double?() {11000, 1000}, {statement.G8, statement.G9})
        Assert.True(statement.G9GreaterThanG20)
        Assert.Equal(500, statement.PaymentOrRefundAmount)

        ' G9 and G20 are truncated toward zero: 1105 / 11 = 100.45 gives 100.
        statement.G7 = -9895
        ' G8 = 11000 - 9895 = 1105.
        Assert.Equal(New Double?() {1105, 100}, {statement.G8, statement.G9})

        ' More GST credits than GST on sales: a refund of the difference.
        statement.G18 = 6600
        ' G19 = 5500 + 6600 = 12100 and G20 = 12100/11 = 1100; the amount is 1100 - 100 = 1000,
        ' now a refund because G9 no longer exceeds G20.
        Assert.Equal(New Double?() {12100, 1100}, {statement.G19, statement.G20})
        Assert.False(statement.G9GreaterThanG20)
        Assert.Equal(1000, statement.PaymentOrRefundAmount)
    End Sub

    <Fact>
    Public Sub AnEmptyEnteredBoxEmptiesTheBoxesDerivedFromIt()
        Dim statement As New ActivityStatementBO
        statement.NewRow()
        ' Only G1 and G11 are set; the asserts show that the other entered boxes, as NewRow leaves
        ' them, count as zero, since G6 = 1100 and G16 = 0.
        statement.G1 = 1100 : statement.G11 = 550

        ' Clearing G7 empties G8 and G9, which add it in, but not G6, which does not depend on it;
        ' the input side is untouched.
        statement.G7 = Nothing
        Assert.Equal(New Double?() {1100, Nothing, Nothing}, {statement.G6, statement.G8, statement.G9})
        Assert.Equal(New Double?() {550, 0, 550, 550, 50}, {statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})

        ' Clearing G15 empties G16 and every box after it on the input side, but G12 keeps 550
        ' because it does not depend on G15.
        statement.G15 = Nothing
        Assert.Equal(New Double?() {550, Nothing, Nothing, Nothing, Nothing}, {statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})
        ' With G9 and G20 both empty, the comparison gives False and the amount gives 0 rather
        ' than an empty value.
        Assert.False(statement.G9GreaterThanG20)
        Assert.Equal(0, statement.PaymentOrRefundAmount)
    End Sub

    <Fact>
    Public Sub AnEnteredBoxOutsideTheAllowedAmountsStopsTheSave()
        Dim statements As New ActivityStatementBO
        AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Month, #8/1/2024#, #8/31/2024#)

        ' One box over the maximum fails the whole save, and BrokenRules names the box with the
        ' error key.
        statements.G7 = 100000000
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Fail, statements.Save())
        Assert.Equal({"G7: ERROR_AMOUNT_OUT_OF_RANGE"}, statements.BrokenRules)

        ' The limits themselves are allowed.
        statements.G7 = BusinessSettings.MaximumAmount
        ' Both out-of-range boxes are reported together, G15 before G18, and G7's earlier rule is
        ' gone once G7 holds the maximum.
        statements.G15 = -100000000
        statements.G18 = 100000000
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Fail, statements.Save())
        Assert.Equal({"G15: ERROR_AMOUNT_OUT_OF_RANGE", "G18: ERROR_AMOUNT_OUT_OF_RANGE"}, statements.BrokenRules)

        statements.G15 = BusinessSettings.MinimumAmount
        statements.G18 = 0
        ' With every box in range the save succeeds, and the limits come back unchanged from the
        ' database.
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, statements.Save())
        statements.FillByPeriod(PeriodBO.FenlaBexPeriodTypes.Month, #8/1/2024#, #8/31/2024#)
        Assert.Equal(New Double?() {BusinessSettings.MaximumAmount, BusinessSettings.MinimumAmount, 0}, {statements.G7, statements.G15, statements.G18})
    End Sub

End Class

''' <summary>The statement fills, on a schema of their own (FillAll and FillForCurrentPeriod see every statement).</summary>
Public Class ActivityStatementFillTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub FillsFindTheirSavedStatements()
        Dim statements As New ActivityStatementBO
        ' Three statements go into one save. The year spanning 2024-25 keeps Lodged as NewRow
        ' leaves it. The quarter around today gets G7 = -110. July 2024 has Lodged cleared.
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Year, #7/1/2024#, #6/30/2025#)
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Quarter, Today.AddDays(-10), Today.AddDays(10))
        statements.G7 = -110
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Month, #7/1/2024#, #7/31/2024#)
        statements.Lodged = Nothing
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, statements.Save())

        statements.FillAll()
        ' FillAll returns all three rows, with PeriodOption 0, 1 and 2 in that order.
        Assert.Equal(New Short() {0, 1, 2}, statements.CurrentDataTable.Rows.Cast(Of DataRow).Select(Function(r) CShort(r("PeriodOption"))).ToArray())

        ' Exactly the quarter matches its type, start and end, and its G7 of -110 comes back with
        ' it.
        statements.FillByPeriod(PeriodBO.FenlaBexPeriodTypes.Quarter, Today.AddDays(-10), Today.AddDays(10))
        Assert.Equal(1, statements.Count)
        Assert.Equal(-110.0, statements.G7)

        ' Only the statement never marked lodged, on the first and the last day of its period.
        statements.FillLodgedByDate(#7/1/2024#)
        Assert.Equal(1, statements.Count)
        Assert.Equal(#7/31/2024#, statements.PeriodEnd.Value)
        ' 7/31 is the month's last day and still finds it, so the period end is inclusive.
        statements.FillLodgedByDate(#7/31/2024#)
        Assert.Equal(1, statements.Count)
        ' 8/1 is past the month's end; the year statement covers that day, but its Lodged was
        ' never cleared, so nothing comes back.
        statements.FillLodgedByDate(#8/1/2024#)
        Assert.Equal(0, statements.Count)

        ' Only the quarter spans today, so it alone is the current period's statement.
        statements.FillForCurrentPeriod()
        Assert.Equal(1, statements.Count)
        Assert.Equal(CShort(PeriodBO.FenlaBexPeriodTypes.Quarter), statements.PeriodOption)
    End Sub

End Class

''' <summary>How the branches of FillGstValuesForCurrentPeriod add up, on a schema of their own.</summary>
Public Class ActivityStatementBranchTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub EachBoxIsTheTotalOfItsBranchesAndASplitCountsOnlyItsLines()
        ' Only the due period is set up here; every transaction falls at Today-20, inside it.
        ActivityStatementTests.AddPeriod(Today.AddDays(-40), Today.AddDays(-11), Today.AddDays(-10), Today.AddDays(10))
        ActivityStatementTests.SaveTaxCodes()
        Dim day = Today.AddDays(-20)
        Dim transactions As New TransactionBO
        ' Exclusion income 200 lands in G3 and exclusion expense 440 in G14; the input-taxed 550
        ' and tax-free 550 expenses both reach G11, giving 1100.
        ActivityStatementTests.NewTransaction(transactions, BusinessSettings.RecordCodeIncome, day, BusinessSettings.ExclusionTaxCode, 200)
        ActivityStatementTests.NewTransaction(transactions, BusinessSettings.RecordCodeExpense, day, BusinessSettings.ExclusionTaxCode, 440)
        ActivityStatementTests.NewTransaction(transactions, BusinessSettings.RecordCodeExpense, day, BusinessSettings.InputTaxCode, 550)
        ActivityStatementTests.NewTransaction(transactions, BusinessSettings.RecordCodeExpense, day, BusinessSettings.TaxFreeTaxCode, 550)
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, transactions.Save())

        Dim statement As New ActivityStatementBO
        ActivityStatementTests.AddStatement(statement, PeriodBO.FenlaBexPeriodTypes.Month, Today.AddDays(-40), Today.AddDays(-11))
        statement.FillGstValuesForCurrentPeriod()
        ' G11 adds its two branches, even when their totals are equal; G3's two branches, and G14's two, give one same row, kept once.
        Assert.Equal(New Double?() {0, 0, 200, 0, 0, 1100, 0, 440}, {statement.G1, statement.G2, statement.G3, statement.G4, statement.G10, statement.G11, statement.G13, statement.G14})

        ' A split expense of 300 (the split account gives it the exclusion code) with input-taxed lines.
        Dim parent = ActivityStatementTests.NewTransaction(New TransactionBO, BusinessSettings.RecordCodeExpense, day, "", 0)
        ' Overwrites the FEED account that NewTransaction set, making this row the split parent;
        ' it is saved first so that its TransactionID exists for the lines.
        parent.AccountCode = BusinessSettings.SplitTransactionCode
        parent.GrossAmt = 300
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, parent.Save())
        Dim lines As New TransactionSplitBO
        For Each amount In {100.0, 200.0}
            lines.NewRow()
            ' Each line points at the parent through ParentId and carries its own date, record
            ' type and input-taxed code, the fields the fill counts it by.
            lines.ParentId = parent.TransactionID
            lines.RecordType = BusinessSettings.RecordCodeExpense
            lines.TransactionDate = day
            lines.TaxCode = BusinessSettings.InputTaxCode
            lines.GrossAmt = amount
        Next
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, lines.Save())
        ' G11 grows by the lines' 100 + 200 to 1400 while G14 stays 440, so the parent's 300 is
        ' not also counted under its exclusion code.
        statement.FillGstValuesForCurrentPeriod()
        Assert.Equal(New Double?() {1400, 440}, {statement.G11, statement.G14})
    End Sub

End Class

''' <summary>The statement report, on a schema of its own.</summary>
Public Class ActivityStatementReportTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub ReportHoldsTheSelectedPeriodsStatementWithTheCompanyHeader()
        Dim company As New SettingsBO
        company.NewRow()
        ' The company header comes from the settings row with ID 1; ACN is never set and reads
        ' back as an empty string.
        company.ID = 1
        company.CompanyName = "Hill Station Pty Ltd"
        company.ABN = "12 345 678 901"
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, company.Save())
        Dim statements As New ActivityStatementBO
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Quarter, #1/1/2024#, #3/31/2024#)
        statements.G7 = 1100
        ' The April to June quarter is a second statement that the selection has to pass over.
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Quarter, #4/1/2024#, #6/30/2024#)
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, statements.Save())
        Dim selection As New SelectionBO
        selection.FillAll()
        ' Quarter number 3 of tax year 2024 picks the January to March 2024 statement, as the
        ' asserts show.
        selection.PeriodOption = PeriodBO.FenlaBexPeriodTypes.Quarter
        selection.CurrentTaxYear = 2024S
        selection.PeriodQuarterNumber = 3S
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, selection.Save())

        Dim report As New ActivityStatementReportBO
        ' One row comes back, the January quarter. Its G8 = G6 + G7 = 0 + 1100 = 1100, since
        ' nothing else was entered. The company name and ABN are joined in, and the tax year comes
        ' back as a Long.
        report.FillBySelectedPeriod()
        Assert.Equal(1, report.Count)
        Assert.Equal(#1/1/2024#, report.PeriodStart)
        Assert.Equal(1100.0, report.G8)
        Assert.Equal({"Hill Station Pty Ltd", "12 345 678 901", ""}, {report.CompanyName, report.ABN, report.ACN})
        Assert.Equal(2024L, report.CurrentTaxYear)
    End Sub

End Class
