''' <summary>
''' Checks how the saved period selection gets its defaults and derives its dates. Filling the empty
''' selection table produces one row, ID 1, with period option, month and tax year taken from
''' BusinessSettings defaults, and a start of 1 July in the year before that tax year. A quarter
''' chosen and saved is read back with its dates, for example quarter 3 of 2024 giving 1 Jan to 31
''' Mar 2024. On a new row, option 0 is month, 1 is quarter and 2 is year. The start and end dates
''' follow whichever option and number are set. The month-only or quarter-only properties turn to
''' Nothing once another option is active. The year display reads "1 Jul 23 - 30 Jun 24".
''' </summary>
Public Class SelectionTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub EmptySelectionGetsDefaultsAndAChosenQuarterIsSavedAndFilledBack()
        Dim selection As New SelectionBO
        selection.FillAll()
        Assert.Equal(1, selection.ID)
        Assert.Equal(CShort(BusinessSettings.DefPeriodOption), selection.PeriodOption)
        Assert.Equal(BusinessSettings.DefPeriodMonth, selection.PeriodMonthNumber.Value)
        Assert.Equal(BusinessSettings.DefTaxYear, selection.CurrentTaxYear.Value)
        Assert.Equal(DateSerial(selection.CurrentTaxYear.Value - 1, 7, 1), selection.PeriodStart.Value)

        selection.PeriodOption = 1
        selection.CurrentTaxYear = 2024S
        selection.PeriodQuarterNumber = 3S
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, selection.Save())

        Dim back As New SelectionBO
        back.FillAll()
        Assert.Equal(1, back.Count)
        Assert.Equal(#1/1/2024#, back.PeriodStart.Value)
        Assert.Equal(#3/31/2024#, back.PeriodEnd.Value)
    End Sub

    <Fact>
    Public Sub PeriodDatesFollowMonthQuarterAndYear()
        Dim selection As New SelectionBO
        selection.NewRow()
        selection.CurrentTaxYear = 2024S

        selection.PeriodOption = 0
        selection.PeriodMonthNumber = 8S
        Assert.Equal({#8/1/2023#, #8/31/2023#}, {selection.PeriodStart.Value, selection.PeriodEnd.Value})
        Assert.Equal({#8/1/2023#, #8/31/2023#}, {selection.PeriodMonthStart.Value, selection.PeriodMonthEnd.Value})
        Assert.Equal(2023S, selection.PeriodMonthYear.Value)

        selection.PeriodOption = 1
        selection.PeriodQuarterNumber = 1S
        Assert.Equal({#7/1/2023#, #9/30/2023#}, {selection.PeriodStart.Value, selection.PeriodEnd.Value})
        Assert.Null(selection.PeriodMonthStart)
        selection.PeriodQuarterNumber = 2S
        Assert.Equal(2023S, selection.PeriodQuarterYear.Value)
        selection.PeriodQuarterNumber = 3S
        Assert.Equal({#1/1/2024#, #3/31/2024#}, {selection.PeriodQuarterStart.Value, selection.PeriodQuarterEnd.Value})
        Assert.Equal(2024S, selection.PeriodQuarterYear.Value)

        selection.PeriodOption = 2
        Assert.Equal({#7/1/2023#, #6/30/2024#}, {selection.PeriodStart.Value, selection.PeriodEnd.Value})
        Assert.Null(selection.PeriodQuarterStart)
        Assert.Equal("1 Jul 23 - 30 Jun 24", selection.PeriodYearDisplay)
    End Sub

End Class
