Imports MicroFour.StrataFrame.Data

''' <summary>
''' The class's tests share one database loaded by the fixture, so SaveCodes guards against
''' inserting the codes twice.
''' </summary>
Public Class TransactionsTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>Saves the GST tax code (10 %) and expense account 3/FUEL (80 % business), once.</summary>
    Private Shared Sub SaveCodes()
        ' After filling, seeking 3/FUEL shows whether an earlier test already saved the codes. If
        ' it did, the method returns before a duplicate insert.
        Dim accounts As New AccountBO
        accounts.FillAll(True)
        If accounts.SeekToPrimaryKey("3", "FUEL") Then Return
        Dim tax As New TaxCodeBO
        tax.NewRow()
        tax.TaxCode = "GST"
        tax.TaxDescription = "Goods and services tax"
        tax.TaxPercent = 10
        Assert.Equal(SaveUndoResult.Success, tax.Save())
        accounts.NewRow()
        accounts.AccountGroup = "3"
        accounts.AccountCode = "FUEL"
        accounts.Description = "Fuel"
        accounts.DefaultBusinessPercent = 80
        Assert.Equal(SaveUndoResult.Success, accounts.Save())
    End Sub

    ''' <summary>
    ''' A row is added to the given object and that same object is returned. Repeated calls on one
    ''' object therefore queue several rows for a single Save, while passing New gives a one-row
    ''' object.
    ''' </summary>
    Private Shared Function NewTransaction(ByVal t As TransactionBO, ByVal recordType As String, ByVal day As Date, ByVal gross As Double, Optional ByVal accountCode As String = "FUEL") As TransactionBO
        t.NewRow()
        t.RecordType = recordType
        t.TransactionDate = day
        t.AccountGroup = "3"
        t.TaxCode = "GST"
        t.AccountCode = accountCode
        t.GrossAmt = gross
        Return t
    End Function

    <Fact>
    Public Sub EnterAnExpenseSplitsTaxAndBusinessShareAndSavesEveryAmount()
        SaveCodes()
        Dim t As New TransactionBO
        t.NewRow()
        ' A new row starts at 100 % business. Choosing account FUEL below replaces that with the
        ' account's 80 % default.
        Assert.Equal(100.0, t.BusinessPercent)
        Assert.Equal(Environment.UserName, t.InsUser)
        t.RecordType = BusinessSettings.RecordCodeExpense
        t.TransactionDate = #8/1/2023#
        t.AccountGroup = "3"
        t.AccountCode = "FUEL"
        t.TaxCode = "GST"
        t.GrossAmt = 110
        ' Gross 110 at 10 % carries tax 110 × 10 / 110 = 10 and a net of 100. At 80 % business
        ' that gives gross 88, tax 8 and net 80, leaving 22, 2 and 20 private.
        Assert.Equal({80.0, 10.0, 10.0}, {t.BusinessPercent.Value, t.TaxPercent.Value, t.TaxAmt.Value})
        Assert.Equal({88.0, 8.0, 80.0}, {t.GrossAmtBusiness.Value, t.TaxAmtBusiness.Value, t.NetAmtBusiness.Value})
        Assert.Equal({22.0, 2.0, 20.0}, {t.GrossAmtPrivate.Value, t.TaxAmtPrivate.Value, t.NetAmtPrivate.Value})
        Assert.Equal(100.0, t.NetAmt)
        Assert.Equal(SaveUndoResult.Success, t.Save())
        ' The key is assigned on save, which the lookups below rely on.
        Assert.True(t.TransactionID > 0)

        Dim back As New TransactionBO
        ' Passing Nothing reads transactions that have no parent, which includes this one.
        back.FillByRecordParentId(Nothing)
        Assert.True(back.SeekToPrimaryKey(t.TransactionID))
        Assert.Equal({110.0, 10.0, 88.0, 8.0, 22.0, 2.0, 80.0, 20.0, 100.0},
                     {back.GrossAmt.Value, back.TaxAmt.Value, back.GrossAmtBusiness.Value, back.TaxAmtBusiness.Value,
                      back.GrossAmtPrivate.Value, back.TaxAmtPrivate.Value, back.NetAmtBusiness.Value, back.NetAmtPrivate.Value, back.NetAmt.Value})
        Assert.Equal("FUEL", back.AccountCode)
    End Sub

    <Fact>
    Public Sub TaxBackFillsGrossIncomeIsAllBusinessAndRulesRefuseBadRows()
        SaveCodes()
        Dim t = NewTransaction(New TransactionBO, BusinessSettings.RecordCodeExpense, #8/2/2023#, 0)
        ' With gross left at 0, entering tax 10 at 10 % back-fills gross as 110. The 80 % business
        ' share then gives 88.
        t.TaxAmt = 10
        Assert.Equal(110.0, t.GrossAmt)
        Assert.Equal(88.0, t.GrossAmtBusiness)

        ' Income counts as 100 % business whatever the account says.
        t = NewTransaction(New TransactionBO, BusinessSettings.RecordCodeIncome, #8/2/2023#, 110)
        ' The FUEL account says 80 %, yet all of the 110 and its 10 tax is business and nothing is
        ' private.
        Assert.Equal({110.0, 10.0, 0.0, 0.0}, {t.GrossAmtBusiness.Value, t.TaxAmtBusiness.Value, t.GrossAmtPrivate.Value, t.TaxAmtPrivate.Value})

        ' Each rule alone refuses the save.
        Dim faults As (Field As String, Make As Action(Of TransactionBO))() = {
            ("TransactionDate", Sub(x) x.TransactionDate = #1/1/1800#),
            ("TaxAmt", Sub(x)
                           x.TaxPercent = 0
                           x.TaxAmt = 5
                       End Sub),
            ("BusinessPercent", Sub(x) x.BusinessPercent = 101),
            ("GrossAmt", Sub(x) x.GrossAmt = BusinessSettings.MaximumAmount + 1.0),
            ("GrossAmt", Sub(x) x.GrossAmt = BusinessSettings.MinimumAmount - 1.0)}
        For Each fault In faults
            ' A fresh valid 110 expense is built each time, so only the one fault applied to it
            ' can be broken.
            t = NewTransaction(New TransactionBO, BusinessSettings.RecordCodeExpense, #8/2/2023#, 110)
            fault.Make(t)
            Assert.Equal(SaveUndoResult.Fail, t.Save())
            ' Assert.Single makes the rule the only one broken, not just one among several.
            Assert.Equal(fault.Field, Assert.Single(t.BrokenRules).Split(":"c)(0))
        Next
        ' At the limits it saves.
        t = NewTransaction(New TransactionBO, BusinessSettings.RecordCodeExpense, #8/2/2023#, BusinessSettings.MaximumAmount)
        t.BusinessPercent = 100
        Assert.Equal(SaveUndoResult.Success, t.Save())
    End Sub

    <Fact>
    Public Sub ListsReadTheSavedPeriodSelection()
        SaveCodes()
        Dim selection As New SelectionBO
        selection.FillAll()
        ' Quarter 3 of tax year 2024 runs from January to March 2024. It must be saved, because
        ' the list fills read the saved selection.
        selection.PeriodOption = PeriodBO.FenlaBexPeriodTypes.Quarter
        selection.CurrentTaxYear = 2024
        selection.PeriodQuarterNumber = 3
        Assert.Equal(#1/1/2024#, selection.PeriodStart.Value)
        Assert.Equal(SaveUndoResult.Success, selection.Save())

        Dim t As New TransactionBO
        NewTransaction(t, BusinessSettings.RecordCodeIncome, #2/15/2024#, 220)
        NewTransaction(t, BusinessSettings.RecordCodeExpense, #3/20/2024#, 110)
        ' The 15 Feb income and 20 Mar expense lie inside the quarter; the 10 Apr expense lies
        ' outside it.
        NewTransaction(t, BusinessSettings.RecordCodeExpense, #4/10/2024#, 55)
        Assert.Equal(SaveUndoResult.Success, t.Save())

        Dim list As New TransactionBO
        ' Only the 20 Mar expense is both of that type and inside the quarter.
        list.FillByRecordType(TransactionBO.FenlaBexTransactionTypes.Expense)
        Assert.Equal(#3/20/2024#, list.TransactionDate.Value)
        Assert.Equal(1, list.Count)
        Dim id = list.TransactionID
        ' Asked for All, this fill returns no rows, unlike FillByTypeIncludingSelection further
        ' down.
        list.FillByRecordType(TransactionBO.FenlaBexTransactionTypes.All)
        Assert.Equal(0, list.Count)
        ' The current row is the latest expense, 10 Apr, even though it lies outside the selected
        ' quarter.
        list.FillByMaxTransactionDate(TransactionBO.FenlaBexTransactionTypes.Expense)
        Assert.Equal(#4/10/2024#, list.TransactionDate.Value)

        ' A type brings the lines of its split transactions, whatever their own type; All every type.
        NewTransaction(t, BusinessSettings.RecordCodeExpense, #3/25/2024#, 300, BusinessSettings.SplitTransactionCode)
        Assert.Equal(SaveUndoResult.Success, t.Save())
        Dim line As New TransactionSplitBO
        line.NewRow()
        line.ParentId = t.TransactionID
        line.TransactionDate = #3/25/2024#
        line.GrossAmt = 300
        Assert.Equal(SaveUndoResult.Success, line.Save())
        ' Expense gives the 20 Mar expense, the split parent and its line, 3 rows. No type adds
        ' the income, 4 rows. Income gives only the 220 row, because the line follows its parent's
        ' type.
        list.FillByTypeIncludingSelection(TransactionBO.FenlaBexTransactionTypes.Expense)
        Assert.Equal(3, list.Count)
        list.FillByTypeIncludingSelection()
        Assert.Equal(4, list.Count)
        list.FillByTypeIncludingSelection(TransactionBO.FenlaBexTransactionTypes.Income)
        Assert.Equal(220.0, Assert.Single(list.CurrentDataTable.Rows.Cast(Of DataRow)).Item("GrossAmt"))

        ' A listed transaction is edited and saved; the amounts the list did not read stay.
        list.FillByTypeIncludingSelection(TransactionBO.FenlaBexTransactionTypes.Expense)
        Assert.True(list.SeekToPrimaryKey(id))
        list.TransactionDesc = "edited"
        Assert.Equal(SaveUndoResult.Success, list.Save())
        list.FillByRecordParentId(Nothing)
        Assert.True(list.SeekToPrimaryKey(id))
        ' The net amounts from the first save, 110 gross at 80 % business giving 80, 20 and 100,
        ' survive this save.
        Assert.Equal(("edited", 80.0, 20.0, 100.0), (list.TransactionDesc, list.NetAmtBusiness.Value, list.NetAmtPrivate.Value, list.NetAmt.Value))
    End Sub

    <Fact>
    Public Sub SplitTransactionKeepsItsLinesAndDeletesThem()
        SaveCodes()
        ' The split account code makes the row a split. Its tax code changes to the exclusion code
        ' even though NewTransaction set GST.
        Dim parent = NewTransaction(New TransactionBO, BusinessSettings.RecordCodeExpense, #9/1/2023#, 0, BusinessSettings.SplitTransactionCode)
        parent.GrossAmt = 300
        Assert.True(parent.IsSplit())
        Assert.Equal(BusinessSettings.ExclusionTaxCode, parent.TaxCode)
        Assert.Equal(SaveUndoResult.Success, parent.Save())
        ' The parent is saved before any lines exist, so it has no children yet.
        Assert.False(parent.HasChildren())

        Dim lines As New TransactionSplitBO
        ' The two lines, 100 and 200, add up to the parent's 300. Each line points at the parent's
        ' key, which only exists once the parent is saved.
        For Each amount In {100.0, 200.0}
            lines.NewRow()
            lines.ParentId = parent.TransactionID
            lines.RecordType = BusinessSettings.RecordCodeExpense
            lines.TransactionDate = #9/1/2023#
            lines.GrossAmt = amount
        Next
        Assert.Equal(SaveUndoResult.Success, lines.Save())

        Assert.True(parent.HasChildren())
        Dim children As New TransactionBO
        ' Filling by the parent's key returns its two lines. The current line counts as a split
        ' item, and the parent does not.
        children.FillByRecordParentId(parent.TransactionID)
        Assert.Equal(2, children.Count)
        Assert.True(children.IsSplitItem())
        Assert.False(parent.IsSplitItem())

        ' Deleting children removes the lines but not the parent, which is still found among
        ' parentless transactions. A second call with no lines left still returns True.
        Assert.True(parent.DeleteChildren())
        Assert.False(parent.HasChildren())
        children.FillByRecordParentId(Nothing)
        Assert.True(children.SeekToPrimaryKey(parent.TransactionID))
        Assert.True(parent.DeleteChildren())
    End Sub

End Class
