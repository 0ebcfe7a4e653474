Imports System.IO

''' <summary>
''' Besides the shared database, these tests change a process-wide environment variable. The
''' assembly-level CollectionBehavior attribute turns off parallel runs, so they cannot clash with
''' other classes.
''' </summary>
Public Class SettingsTests
    Implements IClassFixture(Of DatabaseFixture)

    ''' <summary>Points the user's preferences file at an emptied folder of the tests' own.</summary>
    Private Shared Sub UseNewAppDataFolder()
        ' The folder is deleted first, so each test starts with no preferences file and sees the
        ' created defaults.
        Dim folder = Path.Combine(Path.GetTempPath(), "fenlabex-tests-appdata")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Environment.SetEnvironmentVariable("FENLABEX_APPDATA", folder)
    End Sub

    <Fact>
    Public Sub CompanySettingsSaveAndLoad()
        UseNewAppDataFolder()
        Dim company As New SettingsBO
        company.NewRow()
        ' The company row's ID is set by hand; the other records in these tests get their keys on
        ' save.
        company.ID = 1
        company.CompanyName = "Hill Station Pty Ltd"
        company.ABN = "12 345 678 901"
        company.DefaultTaxCode = "INP"
        company.CompanyCity = "Dubbo"
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, company.Save())

        ' LoadAllSettings copies the saved company row into the shared UserSettings properties.
        ' Calling it again after the later edit picks up "Orange", so it rereads rather than
        ' keeping the first values.
        UserSettings.LoadAllSettings()
        Assert.Equal("Hill Station Pty Ltd", UserSettings.CompanyName)
        Assert.Equal("12 345 678 901", UserSettings.ABN)
        Assert.Equal("INP", UserSettings.DefaultTaxCode)
        Assert.Equal("Dubbo", UserSettings.CompanyCity)

        ' Refilling loads the saved row, so the city change and Save update that row instead of
        ' adding a second one.
        company.FillAll()
        company.CompanyCity = "Orange"
        company.Save()
        UserSettings.LoadAllSettings()
        Assert.Equal("Orange", UserSettings.CompanyCity)
    End Sub

    <Fact>
    Public Sub PreferencesFileIsCreatedSavedAndReadBack()
        UseNewAppDataFolder()
        ' Starting from the emptied folder, LoadAllSettings writes a new preferences file, with
        ' UseAccountNames off by default.
        UserSettings.LoadAllSettings()
        Assert.True(File.Exists(FenlaBex.Base.AppSettings.UserSettingsFilePath))
        Assert.False(UserSettings.UseAccountNames)

        Dim prefs As New UserSettingsBO
        prefs.FillFromXml()
        prefs.UseAccountNames = True
        prefs.BackupOnExit = True
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, prefs.Save())
        ' After a successful save there is one row and it is no longer dirty. That is why
        ' RejectChanges below returns to the saved True rather than to the earlier False.
        Assert.Equal((1, False), (prefs.Count, prefs.IsDirty))
        Assert.True(prefs.UseAccountNames)
        prefs.UseAccountNames = False
        prefs.RejectChanges()
        Assert.True(prefs.UseAccountNames)

        ' LoadUserSettings rereads the file, so it sees what Save wrote, while the untouched
        ' InvoiceMsgDisable stays False.
        UserSettings.LoadUserSettings()
        Assert.True(UserSettings.UseAccountNames)
        Assert.True(UserSettings.BackupOnExit)
        Assert.False(UserSettings.InvoiceMsgDisable)

        ' A write that fails (a folder stands at the file's path) keeps the edit, so the save can be retried.
        File.Delete(FenlaBex.Base.AppSettings.UserSettingsFilePath)
        Directory.CreateDirectory(FenlaBex.Base.AppSettings.UserSettingsFilePath)
        prefs.UseAccountNames = False
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Fail, prefs.Save())
        Assert.Equal((1, False, True), (prefs.Count, prefs.UseAccountNames, prefs.IsDirty))
        ' With the folder removed, the same pending edit saves without being entered again.
        Directory.Delete(FenlaBex.Base.AppSettings.UserSettingsFilePath)
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, prefs.Save())
        Assert.False(prefs.UseAccountNames)
    End Sub

    <Fact>
    Public Sub DefaultTaxYearIsThatOfTheLatestIncome()
        ' Income dated 15 Aug 2023 falls in tax year 2024. The later expense of March 2024 is in
        ' the same tax year, so the expected default is 2024.
        EnterTransaction("I", #8/15/2023#, 110)
        EnterTransaction("O", #3/1/2024#, 55)
        Assert.Equal(2024S, BusinessSettings.DefTaxYear)
    End Sub

    ''' <summary>
    ''' The record code doubles as the account group, and no tax code is set, so these saves do not
    ''' depend on saved tax codes or accounts.
    ''' </summary>
    Private Shared Sub EnterTransaction(ByVal recordType As String, ByVal transactionDate As Date, ByVal amount As Double)
        Dim t As New TransactionBO
        t.NewRow()
        t.RecordType = recordType
        t.TransactionDate = transactionDate
        t.AccountGroup = recordType
        t.AccountCode = "100"
        t.GrossAmt = amount
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, t.Save())
    End Sub

End Class

''' <summary>DefTaxYear with no income: today's tax year when set up, else the highest set up.</summary>
Public Class DefaultTaxYearWithoutIncomeTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub TodaysTaxYearWhenSetUpElseTheHighest()
        ' This class has its own fixture, so no income and no tax years exist yet, and the default
        ' is already today's tax year.
        Dim today As Short = CShort(SelectionBO.GetTaxYearFromDate(Now))
        Assert.Equal(today, BusinessSettings.DefTaxYear)

        Dim years As New TaxYearBO
        For Each y As Short In {2022S, 2023S}
            years.NewRow()
            years.TaxYear = y
        Next
        ' Only TaxYear is set; descriptions and dates are left empty.
        years.Save()
        ' Today's tax year is not set up here, so the highest set-up year, 2023, is used.
        Assert.Equal(2023S, BusinessSettings.DefTaxYear)

        years.NewRow()
        years.TaxYear = CShort(today)
        years.Save()
        ' Once today's tax year is set up, it wins over the higher or lower years already saved.
        Assert.Equal(today, BusinessSettings.DefTaxYear)
    End Sub

End Class
