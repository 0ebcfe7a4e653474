' The calling program's part, in short: it connects (FENLABEX_CONNECTION, else the database
' stand-in on this machine), enters a few records through the business objects and prints what
' comes back.
Module Program

    Sub Main()
        Dim customers As New CustomerBO
        customers.NewRow()
        customers.CustomerName = "Hill Station"
        customers.City = "Dubbo"
        customers.Save()
        customers.FillDataTable("")
        Console.WriteLine($"Customers: {customers.Count}, first {customers.CustomerName} of {customers.City}")

        Dim version As New DatabaseControlBO
        version.FillDataTable("")
        Console.WriteLine($"Database version {version.DatabaseVersion} ({version.DatabaseVersionName})")

        Dim accounts As New AccountBO
        accounts.NewRow()
        accounts.AccountGroup = "3"
        accounts.AccountCode = "FUEL"
        accounts.Description = "Fuel and oil"
        accounts.DefaultBusinessPercent = 80
        accounts.Save()
        accounts.AddSplitCodes()
        accounts.FillByAccountGroupSort(AccountBO.AccountTypes.ExpensePrimaryProd, "Description", excludeSplit:=False)
        Console.WriteLine("Expense accounts (group 3):")
        For i = 0 To accounts.Count - 1
            accounts.CurrentRowIndex = i
            Console.WriteLine($"  {accounts.AccountCode,-6} {accounts.Description} {accounts.DefaultBusinessPercent}%")
        Next

        Dim taxCodes As New TaxCodeBO
        taxCodes.NewRow()
        taxCodes.TaxCode = "GST"
        taxCodes.TaxDescription = "Goods and services tax"
        taxCodes.TaxPercent = 10
        taxCodes.Save()

        Dim expense As New TransactionBO
        expense.NewRow()
        expense.RecordType = BusinessSettings.RecordCodeExpense
        expense.TransactionDate = Today
        expense.AccountGroup = "3"
        expense.AccountCode = "FUEL"
        expense.TaxCode = "GST"
        expense.GrossAmt = 110
        expense.Save()
        Console.WriteLine($"Expense {expense.TransactionID}: gross {expense.GrossAmt}, tax {expense.TaxAmt}, " &
                          $"business {expense.GrossAmtBusiness}/{expense.TaxAmtBusiness}, private {expense.GrossAmtPrivate}/{expense.TaxAmtPrivate}")
    End Sub

End Module
