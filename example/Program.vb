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
    End Sub

End Module
