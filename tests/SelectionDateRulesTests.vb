''' <summary>
''' Checks the date arithmetic behind period selection, with no database. A tax year runs July to
''' June and is named by the year it ends: 15 Aug 2023 and 30 Jun 2024 both fall in 2024. Within tax
''' year 2024, month 8 lies in 2023 and month 3 in 2024. Quarter 1 ends in September and quarter 3
''' in March, and 7 wraps round to June. Month ends honour leap years. A week ends on the Sunday on
''' or after the date (7 Jan 2024 is a Sunday). Fortnights counted from 7 Jan 2024 end on 21 Jan for
''' both 10 and 17 Jan.
''' </summary>
Public Class SelectionDateRulesTests

    <Fact>
    Public Sub TaxYearsRunJulyToJune()
        Assert.Equal(2024, SelectionBO.GetTaxYearFromDate(#8/15/2023#))
        Assert.Equal(2024, SelectionBO.GetTaxYearFromDate(#6/30/2024#))
        Assert.Equal(2023, SelectionBO.GetYearFromTaxYearMonth(2024, 8))
        Assert.Equal(2024, SelectionBO.GetYearFromTaxYearMonth(2024, 3))
    End Sub

    <Fact>
    Public Sub QuartersEndInSeptemberDecemberMarchJune()
        Assert.Equal(9, SelectionBO.GetEndMonthNumFromQrt(1))
        Assert.Equal(3, SelectionBO.GetEndMonthNumFromQrt(3))
        Assert.Equal(6, SelectionBO.GetEndMonthNumFromQrt(7))
    End Sub

    <Fact>
    Public Sub EndDatesOfMonthWeekAndFortnight()
        Assert.Equal(#2/29/2024#, SelectionBO.GetEndDate(SelectionBO.EndDateTypes.EndDateMonth, #2/15/2024#))
        Assert.Equal(#1/7/2024#, SelectionBO.GetEndDate(SelectionBO.EndDateTypes.EndDateWeek, #1/3/2024#))
        Assert.Equal(#1/7/2024#, SelectionBO.GetEndDate(SelectionBO.EndDateTypes.EndDateWeek, #1/7/2024#))
        Assert.Equal(#1/21/2024#, SelectionBO.GetEndDate(SelectionBO.EndDateTypes.EndDateFortnight, #1/10/2024#, 1, #1/7/2024#))
        Assert.Equal(#1/21/2024#, SelectionBO.GetEndDate(SelectionBO.EndDateTypes.EndDateFortnight, #1/17/2024#, 1, #1/7/2024#))
    End Sub

End Class
