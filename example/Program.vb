' The calling program's part, in short: it connects (FENLABEX_CONNECTION, else the database
' stand-in on this machine), enters a few records through the business objects and prints what
' comes back.
Module Program

    ''' <summary>
    ''' Each block fills or creates a business object, sets fields, saves, then prints values read
    ''' back; later blocks reuse the FUEL account and GST code entered here.
    ''' </summary>
    Sub Main()
        Dim company As New SettingsBO
        company.FillAll()
        ' With no stored company row, a new row gets ID 1; otherwise the name and ABN below
        ' overwrite whichever row is current after FillAll.
        If company.Count = 0 Then
            company.NewRow()
            company.ID = 1
        End If
        company.CompanyName = "Hill Station Pty Ltd"
        company.ABN = "12 345 678 901"
        company.Save()
        ' The shared UserSettings values are loaded only after Save, so the printed company name
        ' and ABN come from a load that follows the write.
        UserSettings.LoadAllSettings()
        Console.WriteLine($"Company: {UserSettings.CompanyName}, ABN {UserSettings.ABN}")

        Dim preferences As New UserSettingsBO
        preferences.FillFromXml()
        preferences.UseAccountNames = True
        preferences.Save()
        UserSettings.LoadUserSettings()
        ' The printed path is UserSettings.xml inside the FENLABEX_APPDATA folder, or inside
        ' FenlaBex under the user's application data folder when that variable is unset or empty.
        Console.WriteLine($"Preferences ({FenlaBex.Base.AppSettings.UserSettingsFilePath}): use account names {UserSettings.UseAccountNames}, backup on exit {UserSettings.BackupOnExit}")

        Dim customers As New CustomerBO
        customers.NewRow()
        customers.CustomerName = "Hill Station"
        customers.City = "Dubbo"
        customers.Save()
        ' The refill replaces the row just entered as the current row, so the printed name and
        ' city belong to the current row after the refill.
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
        ' The loop moves CurrentRowIndex from 0 to Count - 1, so each property read inside it
        ' comes from that row, and it prints nothing when Count is 0.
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
        ' GrossAmtBusiness, TaxAmtBusiness and the private split amounts have no setter, so the
        ' printed splits show only what the row holds after Save.
        expense.Save()
        Console.WriteLine($"Expense {expense.TransactionID}: gross {expense.GrossAmt}, tax {expense.TaxAmt}, " &
                          $"business {expense.GrossAmtBusiness}/{expense.TaxAmtBusiness}, private {expense.GrossAmtPrivate}/{expense.TaxAmtPrivate}")

        Dim selection As New SelectionBO
        selection.FillAll()
        selection.PeriodOption = PeriodBO.FenlaBexPeriodTypes.Month
        selection.CurrentTaxYear = CShort(SelectionBO.GetTaxYearFromDate(Today))
        selection.PeriodMonthNumber = CShort(Today.Month)
        selection.Save()
        Console.WriteLine($"Period selection: {selection.PeriodYearDisplay}")

        ' The program's setup data: today's period, whose activity statement is due now.
        Using cn As New MySqlConnector.MySqlConnection(If(Environment.GetEnvironmentVariable("FENLABEX_CONNECTION"), MicroFour.StrataFrame.Business.BusinessLayer.DefaultConnection)),
              cmd As New MySqlConnector.MySqlCommand("INSERT INTO dbo.[Periods] ([PeriodKey], [PeriodEnd], [PaymentFrom], [PaymentTo]) VALUES (@day, @day, @from, @to)", cn)
            ' The connection string is FENLABEX_CONNECTION whenever that variable exists, even if
            ' empty, else the default connection; the period is keyed and ends today, with
            ' payments from yesterday to 28 days ahead.
            cmd.Parameters.AddWithValue("@day", Today)
            cmd.Parameters.AddWithValue("@from", Today.AddDays(-1))
            cmd.Parameters.AddWithValue("@to", Today.AddDays(28))
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim income As New TransactionBO
        income.NewRow()
        income.RecordType = BusinessSettings.RecordCodeIncome
        ' This date and the expense date are both today, the same day as the inserted period.
        income.TransactionDate = Today
        income.AccountGroup = "1"
        income.AccountCode = "WOOL"
        income.TaxCode = "GST"
        income.GrossAmt = 1100
        income.Save()
        Dim statement As New ActivityStatementBO
        statement.NewRow()
        statement.FillGstValuesForCurrentPeriod()
        ' Any false G9GreaterThanG20 prints "refund".
        Console.WriteLine($"Activity statement: G1 {statement.G1}, G2 {statement.G2}, G9 {statement.G9}, G11 {statement.G11}, G20 {statement.G20}, " &
                          $"{If(statement.G9GreaterThanG20, "to pay", "refund")} {statement.PaymentOrRefundAmount}")
    End Sub

End Module
