Public Class ActivityStatementTests
    Implements IClassFixture(Of DatabaseFixture)

    Friend Shared Sub AddStatement(ByVal statements As ActivityStatementBO, ByVal periodOption As PeriodBO.FenlaBexPeriodTypes, ByVal periodStart As Date, ByVal periodEnd As Date)
        statements.NewRow()
        statements.PeriodOption = CShort(periodOption)
        statements.PeriodStart = periodStart
        statements.PeriodEnd = periodEnd
    End Sub

    <Fact>
    Public Sub DerivedBoxesFollowTheEnteredOnesAndSayWhatIsOwed()
        Dim statement As New ActivityStatementBO
        statement.NewRow()
        statement.G1 = 12100 : statement.G2 = 1000 : statement.G3 = 100 : statement.G4 = 0
        statement.G10 = 0 : statement.G11 = 5500 : statement.G13 = 0 : statement.G14 = 0

        statement.G7 = -110
        Assert.Equal(New Double?() {1100, 11000, 10890, 990}, {statement.G5, statement.G6, statement.G8, statement.G9})
        Assert.Equal(New Double?() {5500, 0, 5500, 5500, 500}, {statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})
        statement.G7 = 0
        Assert.Equal(New Double?() {11000, 1000}, {statement.G8, statement.G9})
        Assert.True(statement.G9GreaterThanG20)
        Assert.Equal(500, statement.PaymentOrRefundAmount)

        ' G9 and G20 are truncated toward zero: 1105 / 11 = 100.45 gives 100.
        statement.G7 = -9895
        Assert.Equal(New Double?() {1105, 100}, {statement.G8, statement.G9})

        ' More GST credits than GST on sales: a refund of the difference.
        statement.G18 = 6600
        Assert.Equal(New Double?() {12100, 1100}, {statement.G19, statement.G20})
        Assert.False(statement.G9GreaterThanG20)
        Assert.Equal(1000, statement.PaymentOrRefundAmount)
    End Sub

    <Fact>
    Public Sub AnEmptyEnteredBoxEmptiesTheBoxesDerivedFromIt()
        Dim statement As New ActivityStatementBO
        statement.NewRow()
        statement.G1 = 1100 : statement.G11 = 550

        statement.G7 = Nothing
        Assert.Equal(New Double?() {1100, Nothing, Nothing}, {statement.G6, statement.G8, statement.G9})
        Assert.Equal(New Double?() {550, 0, 550, 550, 50}, {statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})

        statement.G15 = Nothing
        Assert.Equal(New Double?() {550, Nothing, Nothing, Nothing, Nothing}, {statement.G12, statement.G16, statement.G17, statement.G19, statement.G20})
        Assert.False(statement.G9GreaterThanG20)
        Assert.Equal(0, statement.PaymentOrRefundAmount)
    End Sub

    <Fact>
    Public Sub AnEnteredBoxOutsideTheAllowedAmountsStopsTheSave()
        Dim statements As New ActivityStatementBO
        AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Month, #8/1/2024#, #8/31/2024#)

        statements.G7 = 100000000
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Fail, statements.Save())
        Assert.Equal({"G7: ERROR_AMOUNT_OUT_OF_RANGE"}, statements.BrokenRules)

        ' The limits themselves are allowed.
        statements.G7 = BusinessSettings.MaximumAmount
        statements.G15 = -100000000
        statements.G18 = 100000000
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Fail, statements.Save())
        Assert.Equal({"G15: ERROR_AMOUNT_OUT_OF_RANGE", "G18: ERROR_AMOUNT_OUT_OF_RANGE"}, statements.BrokenRules)

        statements.G15 = BusinessSettings.MinimumAmount
        statements.G18 = 0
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
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Year, #7/1/2024#, #6/30/2025#)
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Quarter, Today.AddDays(-10), Today.AddDays(10))
        statements.G7 = -110
        ActivityStatementTests.AddStatement(statements, PeriodBO.FenlaBexPeriodTypes.Month, #7/1/2024#, #7/31/2024#)
        statements.Lodged = Nothing
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, statements.Save())

        statements.FillAll()
        Assert.Equal(New Short() {0, 1, 2}, statements.CurrentDataTable.Rows.Cast(Of DataRow).Select(Function(r) CShort(r("PeriodOption"))).ToArray())

        statements.FillByPeriod(PeriodBO.FenlaBexPeriodTypes.Quarter, Today.AddDays(-10), Today.AddDays(10))
        Assert.Equal(1, statements.Count)
        Assert.Equal(-110.0, statements.G7)

        ' Only the statement never marked lodged, on the first and the last day of its period.
        statements.FillLodgedByDate(#7/1/2024#)
        Assert.Equal(1, statements.Count)
        Assert.Equal(#7/31/2024#, statements.PeriodEnd.Value)
        statements.FillLodgedByDate(#7/31/2024#)
        Assert.Equal(1, statements.Count)
        statements.FillLodgedByDate(#8/1/2024#)
        Assert.Equal(0, statements.Count)

        statements.FillForCurrentPeriod()
        Assert.Equal(1, statements.Count)
        Assert.Equal(CShort(PeriodBO.FenlaBexPeriodTypes.Quarter), statements.PeriodOption)
    End Sub

End Class
