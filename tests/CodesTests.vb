Imports MicroFour.StrataFrame.Data

''' <summary>
''' IClassFixture makes xUnit build one DatabaseFixture for this class, so the schema is reloaded
''' before its tests run. The tests within the class then share whatever rows each of them saves.
''' </summary>
Public Class CodesTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub TaxCodesSaveAndFillBackUnderBothNames()
        Dim codes As New TaxCodeBO
        ' NewRow fills defaults: a zero rate, the current Windows user name as InsUser, and an
        ' insert date.
        codes.NewRow()
        Assert.Equal(0.0F, codes.TaxPercent)
        Assert.Equal(Environment.UserName, codes.InsUser)
        Assert.True(codes.InsDate.HasValue)
        codes.TaxCode = "GST"
        codes.TaxDescription = "Goods and services tax"
        codes.TaxPercent = 10
        ' A second NewRow leaves the first row pending, so the one Save below writes both codes.
        codes.NewRow()
        codes.TaxCode = "FRE"
        codes.TaxDescription = "GST free"
        Assert.Equal(SaveUndoResult.Success, codes.Save())

        Dim back As New TaxCodeBO
        back.FillAll()
        ' FillAll returns the codes in code order, so FRE comes before GST whatever order they
        ' were entered in.
        Assert.Equal({"FRE", "GST"}, AccountsTests.Column(back, "TaxCode"))
        Assert.True(back.SeekToPrimaryKey("GST"))
        Assert.Equal(10.0F, back.TaxPercent)

        Dim statement As New TaxCodeBO
        ' The raw statement reads the table's own column names, Code and TaxFree, where the
        ' business object calls the code TaxCode. The TaxFree flag comes back 1 for the zero-rate
        ' code and 0 for the 10 % one.
        statement.FillDataTable("SELECT Code, TaxFree FROM TaxCodes WHERE Deleted IS NULL ORDER BY Code")
        Assert.Equal({"FRE:1", "GST:0"}, statement.CurrentView.Cast(Of DataRowView).Select(Function(r) r("Code") & ":" & r("TaxFree")).ToArray())
    End Sub

    <Fact>
    Public Sub TaxCodeRatesAboveHundredOrMissingAreRefused()
        Dim codes As New TaxCodeBO
        codes.NewRow()
        codes.TaxCode = "HI"
        codes.TaxPercent = 150
        ' A 150 % rate fails validation and writes nothing, so a freshly filled object cannot find
        ' "HI".
        Assert.Equal(SaveUndoResult.Fail, codes.Save())
        Dim saved As New TaxCodeBO
        saved.FillAll()
        Assert.False(saved.SeekToPrimaryKey("HI"))
        ' A missing rate also fails, and only that one broken rule is reported, since the over-100
        ' rule no longer applies.
        codes.TaxPercent = Nothing
        Assert.Equal(SaveUndoResult.Fail, codes.Save())
        Assert.Single(codes.BrokenRules)
        ' Exactly 100 is accepted, so the upper limit is inclusive.
        codes.TaxPercent = 100
        Assert.Equal(SaveUndoResult.Success, codes.Save())

        codes.FillAll()
        Assert.True(codes.SeekToPrimaryKey("HI"))
        Assert.Equal(100.0F, codes.TaxPercent)
    End Sub

    <Fact>
    Public Sub TaxYearsSaveAndFillBack()
        Dim years As New TaxYearBO
        For Each y As Short In {2024, 2025}
            years.NewRow()
            ' Unlike InsDate, StartDate gets no default on a new row.
            Assert.False(years.StartDate.HasValue)
            years.TaxYear = y
            ' For y = 2024 the description becomes "2023/2024", and the dates run from 1 Jul 2023
            ' to 30 Jun 2024.
            years.TaxYearDesc = (y - 1) & "/" & y
            years.StartDate = New Date(y - 1, 7, 1)
            years.EndDate = New Date(y, 6, 30)
        Next
        Assert.Equal(SaveUndoResult.Success, years.Save())

        Dim back As New TaxYearBO
        back.FillAll()
        ' FillAll orders tax years newest first, so MoveNext below lands on 2024.
        Assert.Equal({"2025", "2024"}, AccountsTests.Column(back, "TaxYear"))
        back.MoveNext()
        Assert.Equal("2023/2024", back.TaxYearDesc)
        Assert.Equal(New Date(2023, 7, 1), back.StartDate.Value)
        Assert.Equal(New Date(2024, 6, 30), back.EndDate.Value)
    End Sub

    <Fact>
    Public Sub PeriodsFillByType()
        Dim periods As New PeriodBO
        ' No periods are inserted here, so these rows come with the loaded schema: four quarters,
        ' twelve months and one year.
        periods.FillByPeriodType(PeriodBO.FenlaBexPeriodTypes.Quarter)
        Assert.Equal({"1", "2", "3", "4"}, AccountsTests.Column(periods, "PeriodNumber"))
        Assert.All(AccountsTests.Column(periods, "PeriodName"), Sub(n) Assert.StartsWith("Quarter", n))
        periods.FillWithMonth()
        Assert.Equal(Enumerable.Range(1, 12).Select(Function(n) n.ToString), AccountsTests.Column(periods, "PeriodNumber"))
        periods.FillByPeriodType(PeriodBO.FenlaBexPeriodTypes.Year)
        Assert.Equal(1, periods.Count)
    End Sub

End Class
