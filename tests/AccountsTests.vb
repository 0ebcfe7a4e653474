Imports MicroFour.StrataFrame.Data

Public Class AccountsTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>
    ''' Reads one column from every row of the current view, in view order, as strings, so the
    ''' asserts that compare these arrays also check the sort order.
    ''' </summary>
    Friend Shared Function Column(ByVal bo As MicroFour.StrataFrame.Business.BusinessLayer, ByVal name As String) As String()
        Return bo.CurrentView.Cast(Of DataRowView).Select(Function(r) CStr(r(name))).ToArray()
    End Function

    <Fact>
    Public Sub AccountsSaveWithStampsAndListByGroup()
        Dim accounts As New AccountBO
        ' Five rows in groups 1 and 3, one of them the split-transaction code with its standard
        ' description; the later fills show which of them keep that row.
        For Each a In {({"1", "WOOL", "Wool sales"}), ({"1", "CATTLE", "Cattle sales"}),
                       ({"3", "RENT", "Rent"}), ({"3", "FUEL", "Fuel"}), ({"3", BusinessSettings.SplitTransactionCode, BusinessSettings.SplitTransactionDescription})}
            accounts.NewRow()
            accounts.AccountGroup = a(0)
            accounts.AccountCode = a(1)
            accounts.Description = a(2)
        Next
        ' Checked on the last new row before any save: the default business percent starts at 0,
        ' and the insert user and date are already stamped.
        Assert.Equal(0.0F, accounts.DefaultBusinessPercent)
        Assert.Equal(Environment.UserName, accounts.InsUser)
        Assert.True(accounts.InsDate.HasValue)
        Assert.Equal(SaveUndoResult.Success, accounts.Save())

        ' Group 3 sorted by Description gives Fuel then Rent, without the split row, so after this
        ' fill the current row is FUEL and the 40 below goes there.
        accounts.FillByAccountGroupSort(AccountBO.AccountTypes.ExpensePrimaryProd, "Description")
        Assert.Equal({"Fuel", "Rent"}, Column(accounts, "Description"))
        accounts.DefaultBusinessPercent = 40
        Assert.Equal(SaveUndoResult.Success, accounts.Save())

        ' FillAll(True) returns all five rows, split row included, grouped 1, 1, 3, 3, 3; plain
        ' FillAll leaves the split code out.
        accounts.FillAll(True)
        Assert.Equal({"1", "1", "3", "3", "3"}, Column(accounts, "AccountGroup"))
        accounts.FillAll()
        Assert.DoesNotContain(BusinessSettings.SplitTransactionCode, Column(accounts, "AccountCode"))
        ' Seeks by the group and code pair; the saved 40 and the update user and date stamps show
        ' that the second save wrote an update.
        Assert.True(accounts.SeekToPrimaryKey(New String() {"3", "FUEL"}))
        Assert.Equal(40.0F, accounts.DefaultBusinessPercent)
        Assert.Equal(Environment.UserName, accounts.UpdUser)
        Assert.True(accounts.UpdDate.HasValue)
    End Sub

    <Fact>
    Public Sub AccountGroupsSaveAndFillBack()
        ' Saved in the order 3 then 1 but filled back as 1, 3; Output was set on the group 1 row,
        ' which is the current row after the fill.
        Dim groups As New AccountGroupBO
        groups.NewRow()
        groups.AccountGroup = "3"
        groups.Description = "Expenses - primary production"
        groups.NewRow()
        groups.AccountGroup = "1"
        groups.Description = "Income - primary production"
        groups.Output = True
        Assert.Equal(SaveUndoResult.Success, groups.Save())

        Dim back As New AccountGroupBO
        back.FillAll()
        Assert.Equal({"1", "3"}, Column(back, "AccountGroup"))
        Assert.True(back.Output)
    End Sub

End Class

Public Class AccountUpkeepTests
    Implements IClassFixture(Of DatabaseFixture)

    Private Shared Sub AddAccount(ByVal accounts As AccountBO, ByVal group As String, ByVal code As String, ByVal percent As Single)
        accounts.NewRow()
        accounts.AccountGroup = group
        accounts.AccountCode = code
        accounts.Description = code
        accounts.DefaultBusinessPercent = percent
    End Sub

    <Fact>
    Public Sub SplitCodesAreAddedOnce()
        Dim accounts As New AccountBO
        ' The second call adds nothing: there is one split row in each of groups 3 and 4, both
        ' with the standard description.
        accounts.AddSplitCodes()
        accounts.AddSplitCodes()

        accounts.FillAll(True)
        Dim splits = accounts.CurrentView.Cast(Of DataRowView).Where(Function(r) CStr(r("AccountCode")) = BusinessSettings.SplitTransactionCode)
        Assert.Equal({"3", "4"}, splits.Select(Function(r) CStr(r("AccountGroup"))).ToArray())
        Assert.All(splits, Sub(r) Assert.Equal(BusinessSettings.SplitTransactionDescription, CStr(r("Description"))))
    End Sub

    <Fact>
    Public Sub ExpensePercentsComeFromIncomeAccounts()
        Dim accounts As New AccountBO
        ' Income FUEL at 60 and expense FUEL at 0: the expense takes 60 from the income account
        ' with the same code, while RENT has no income match and keeps its 30.
        AddAccount(accounts, "1", "FUEL", 60)
        AddAccount(accounts, "3", "FUEL", 0)
        AddAccount(accounts, "3", "RENT", 30)
        accounts.Save()

        accounts.SetExpenseBussinessPercent()

        accounts.FillByAccountGroupSort(AccountBO.AccountTypes.ExpensePrimaryProd, "AccountCode")
        Assert.Equal({60.0F, 30.0F}, accounts.CurrentView.Cast(Of DataRowView).Select(Function(r) CSng(r("DefaultBusinessPercent"))).ToArray())
    End Sub

End Class
