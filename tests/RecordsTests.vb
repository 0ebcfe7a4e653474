''' <summary>
''' Round-trips plain record objects through the shared test database. Customers are saved, refilled
''' through a filter expression (an empty string for all rows, with an apostrophe doubled inside a
''' quoted value), edited and saved again; the count staying at two shows the second save updates
''' rather than inserts. An invoice line is saved and read back by its TransactionID filter. The
''' database control table holds exactly one row, with version 1 and a non-empty version name.
''' </summary>
Public Class RecordsTests
    Implements IClassFixture(Of DatabaseFixture)

    <Fact>
    Public Sub CustomersSaveAndFillBackAndASecondSaveUpdates()
        Dim customers As New CustomerBO
        customers.FillDataTable("")
        customers.NewRow()
        customers.CustomerName = "Bob's Farm"
        customers.City = "Dubbo"
        customers.NewRow()
        customers.CustomerName = "Hill Station"
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, customers.Save())

        customers.FillDataTable("CustomerName = 'Bob''s Farm'")
        Assert.Equal(1, customers.Count)
        Assert.Equal("Dubbo", customers.City)
        customers.CustomerName = "Bob's Farms"
        customers.Save()

        customers.FillDataTable("")
        Assert.Equal(2, customers.Count)
        Assert.Equal({"Bob's Farms", "Hill Station"}, customers.CurrentDataTable.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CustomerName"))).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub InvoiceLinesSaveAndFillBack()
        Dim lines As New InvoiceDetailBO
        lines.NewRow()
        lines.TransactionID = 7
        lines.Description = "Hay bales"
        lines.Quantity = 10
        lines.UnitPrice = 5.5
        lines.ExtendedAmount = 55
        Assert.Equal(MicroFour.StrataFrame.Data.SaveUndoResult.Success, lines.Save())

        Dim back As New InvoiceDetailBO
        back.FillDataTable("TransactionID = 7")
        Assert.Equal(1, back.Count)
        Assert.Equal("Hay bales", back.Description)
        Assert.Equal(55.0, back.ExtendedAmount)
    End Sub

    <Fact>
    Public Sub DatabaseVersionIsRead()
        Dim control As New DatabaseControlBO
        control.FillDataTable("")
        Assert.Equal(1, control.Count)
        Assert.Equal(1.0F, control.DatabaseVersion)
        Assert.False(String.IsNullOrEmpty(control.DatabaseVersionName))
    End Sub

End Class
