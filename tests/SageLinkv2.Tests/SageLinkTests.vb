Imports System.IO

''' <summary>Each test works on a fresh company data folder, which the four versions share.</summary>
Public Class SageLinkTests
    Implements IDisposable

    Private ReadOnly _sData As String = Path.Combine(Path.GetTempPath(), "sagelink-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_sData)
        ' DataPath is set on the SageConnection class itself, so every record and connection
        ' object created during the test opens this folder; it must be set before any of them is
        ' constructed.
        SageConnection.DataPath = _sData
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_sData, True)
    End Sub

    <Fact>
    Public Sub ConnectionsOpenTheirOwnVersionAndDisconnect()
        ' The arrays are typed Object and members are called late-bound, which lets one loop
        ' handle four unrelated version types.
        Dim oConnections() As Object = {New SageConnection12(), New SageConnection13(), New SageConnection14(), New SageConnection15()}
        Dim vTypes() As Type = {GetType(SageDataObject120.WorkSpace), GetType(SageDataObject130.WorkSpace), GetType(SageDataObject140.WorkSpace), GetType(SageDataObject150.WorkSpace)}
        For i As Integer = 0 To 3
            ' Each connection holds the WorkSpace type from its own numbered library, and its
            ' Workspace is Nothing once disposed.
            Assert.IsType(vTypes(i), oConnections(i).Workspace)
            oConnections(i).Dispose()
            Assert.Null(oConnections(i).Workspace)
        Next
    End Sub

    <Fact>
    Public Sub ConnectionIsRefusedForAMissingDataFolder()
        SageConnection.DataPath = Path.Combine(_sData, "missing")
        ' The failure comes from the constructor itself, so a record object connects as soon as it
        ' is created.
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() New SageSalesRecord13())
        Assert.Contains("Unable to connect", ex.Message)
    End Sub

    <Fact>
    Public Sub SalesRecordsWriteTheAccountAndMirrorFiveFieldsToSalesData()
        ' All four versions write to the same shared folder in turn.
        For Each oSales As Object In {New SageSalesRecord12(), New SageSalesRecord13(), New SageSalesRecord14(), New SageSalesRecord15()}
            oSales.AccountRef = "CUSTOMER01"
            oSales.Name = "Acme Ltd"
            oSales.Address1 = "1 High Street"
            oSales.Address2 = "Old Town"
            oSales.Address5 = "AB1 2CD"
            oSales.CountryCode = "GB"
            oSales.Telephone = "0123"
            oSales.Memo = "Pays on time"
            ' AccountRef is cut to eight characters: "CUSTOMER01" becomes "CUSTOMER", both on the
            ' wrapper and in ACCOUNT_REF.
            Assert.Equal("CUSTOMER", oSales.AccountRef)
            Assert.Equal("CUSTOMER", oSales.Data.Fields.Item("ACCOUNT_REF").Value)
            Assert.Equal("Acme Ltd", oSales.Data.Fields.Item("NAME").Value)
            Assert.Equal("1 High Street", oSales.Data.Fields.Item("ADDRESS_1").Value)
            Assert.Equal("AB1 2CD", oSales.Data.Fields.Item("ADDRESS_5").Value)
            Assert.Equal("GB", oSales.Data.Fields.Item("COUNTRY_CODE").Value)
            ' Only account reference, name, address 1, address 5 and country code are copied into
            ' Data; address 2 and telephone stay Nothing there.
            Assert.Null(oSales.Data.Fields.Item("ADDRESS_2").Value)
            Assert.Null(oSales.Data.Fields.Item("TELEPHONE").Value)
            Assert.True(oSales.Record.Update())
        Next

        ' Version 15 reads back what was written. Address2 and Memo return through the record even
        ' though they were never copied to Data.
        Dim oRead As New SageSalesRecord15()
        Assert.IsType(Of SageDataObject150.SalesRecord)(oRead.Record)
        Assert.True(oRead.Record.Read("CUSTOMER"))
        Assert.Equal("Old Town", oRead.Address2)
        Assert.Equal("Pays on time", oRead.Memo)
    End Sub

    <Fact>
    Public Sub StockRecordsKeepTheirFieldsAndOnlyVersion12HasANominalCode()
        ' Stock is written with version 12 and read back with version 14 from the same folder.
        Dim oStock12 As New SageStockRecord12()
        oStock12.StockCode = "WIDGET"
        oStock12.Description = "Blue widget"
        oStock12.SalesPrice = 2.5
        oStock12.NominalCode = "4000"
        Assert.True(oStock12.Record.Update())

        Dim oStock14 As New SageStockRecord14()
        Assert.True(oStock14.Record.Read("WIDGET"))
        Assert.Equal("Blue widget", oStock14.Description)
        Assert.Equal(2.5, oStock14.SalesPrice)
        ' Reflection confirms that the version 14 wrapper has no NominalCode property.
        Assert.Null(GetType(SageStockRecord14).GetProperty("NominalCode"))
        Assert.IsType(Of SageDataObject140.StockRecord)(oStock14.Record)
    End Sub

    <Fact>
    Public Sub TransactionPostsCutTheirHeaderFieldsAndAddSplits()
        For Each oPost As Object In {New SageTransactionPost12(), New SageTransactionPost13(), New SageTransactionPost14(), New SageTransactionPost15()}
            oPost.AccountRef = "CUSTOMER01"
            oPost.InvoiceRef = "INV0000001"
            oPost.BankCode = "BANK12345"
            oPost.Details = New String("d"c, 70)
            oPost.UserName = New String("u"c, 40)
            oPost.NetAmount = 100
            ' Header limits are eight characters for references and bank code, so "BANK12345"
            ' becomes "BANK1234"; Details is cut from 70 to 60 characters and UserName from 40 to
            ' 32.
            Assert.Equal("CUSTOMER", oPost.AccountRef)
            Assert.Equal("INV00000", oPost.InvoiceRef)
            Assert.Equal("BANK1234", oPost.BankCode)
            Assert.Equal(60, oPost.Details.Length)
            Assert.Equal(32, oPost.UserName.Length)
            ' The Decimal amounts 100.1D and 20.02D end up as NET_AMOUNT and TAX_AMOUNT, "REF" as
            ' INTERNAL_REF and "4000" as NOMINAL_CODE on the split.
            Assert.True(oPost.AddSplit(1, 100.1D, 20.02D, #1/2/2024#, "REF", "4000", "Goods"))
            Assert.True(oPost.Record.Update())
        Next

        Dim oPost13 As New SageTransactionPost13()
        Assert.True(oPost13.Record.Read(2))
        Dim oSplit = oPost13.Record.Items(0).Fields
        Assert.Equal(9, oSplit("TAX_CODE").Value)
        ' Split amounts are stored as Double, so the Decimal 100.1D reads back as the Double
        ' 100.1.
        Assert.IsType(Of Double)(oSplit("NET_AMOUNT").Value)
        Assert.Equal(100.1, oSplit("NET_AMOUNT").Value)
        Assert.Equal(20.02, oSplit("TAX_AMOUNT").Value)
        Assert.Equal("4000", oSplit("NOMINAL_CODE").Value)
        Assert.Equal("REF", oSplit("INTERNAL_REF").Value)
        Assert.Equal("", oSplit("USER_NAME").Value)
        ' The header keeps the NetAmount of 100 set before the split was added, separate from the
        ' split's 100.1.
        Assert.Equal(100.0, oPost13.Record.Header("NET_AMOUNT").Value)
    End Sub

    <Fact>
    Public Sub SalesOrdersPostWithTheirLines()
        Dim oOrders() As Object = {New SageSOPPost12(), New SageSOPPost13(), New SageSOPPost14(), New SageSOPPost15()}
        For Each oOrder As Object In oOrders
            oOrder.Record.Header("ACCOUNT_REF").Value = "CUSTOMER"
            Dim oLines() As Object
            ' The order's position in the array picks the item class of the matching version.
            Select Case oOrders.ToList().IndexOf(oOrder)
                ' Each item record built with an order adds one line to that order's Items, which
                ' is why Count is 2 before Update.
                Case 0 : oLines = {New SageSOPItemRecord12(oOrder), New SageSOPItemRecord12(oOrder)}
                Case 1 : oLines = {New SageSOPItemRecord13(oOrder), New SageSOPItemRecord13(oOrder)}
                Case 2 : oLines = {New SageSOPItemRecord14(oOrder), New SageSOPItemRecord14(oOrder)}
                Case Else : oLines = {New SageSOPItemRecord15(oOrder), New SageSOPItemRecord15(oOrder)}
            End Select
            oLines(0).StockCode = "WIDGET"
            ' A 75-character description is cut to 60.
            oLines(0).Description = New String("x"c, 75)
            oLines(0).Quantity = 3
            oLines(1).StockCode = "GADGET"
            oLines(1).Description = "Gadget"
            Assert.Equal(60, oLines(0).Description.Length)
            Assert.Equal(2, oOrder.Record.Items.Count)
            Assert.True(oOrder.Record.Update())
        Next

        Dim oRead As New SageSOPPost14()
        Assert.IsType(Of SageDataObject140.SopPost)(oRead.Record)
        ' Order 3 is read back through version 14, and it keeps both lines in the order they were
        ' created.
        Assert.True(oRead.Record.Read(3))
        Assert.Equal(2, oRead.Record.Items.Count)
        Assert.Equal(3, oRead.Record.Items(0).Fields("QTY_ORDER").Value)
        Assert.Equal("GADGET", oRead.Record.Items(1).Fields("STOCK_CODE").Value)
    End Sub

    <Fact>
    Public Sub InvoicesPostAndTheirItemsAreReachedThroughTheInvoiceRecord()
        Dim oInvoice As New SageIPPost12()
        oInvoice.Record.Header("ACCOUNT_REF").Value = "CUSTOMER"
        Dim oLine As New SageIPItemRecord12(oInvoice)
        oLine.StockCode = "WIDGET"
        ' The invoice line cuts an 80-character description to the same 60-character limit.
        oLine.Description = New String("y"c, 80)
        oLine.UnitPrice = 2.5
        Dim oLine2 As New SageIPItemRecord12(oInvoice)
        oLine2.StockCode = "GADGET"
        Assert.Equal(60, oLine.Description.Length)
        Assert.True(oInvoice.Record.Update())

        ' A SageInvoiceRecord reads invoice 1, and Link then ties a SageInvoiceItem to that
        ' invoice's items, whose first line is WIDGET.
        Dim oRecord As New SageInvoiceRecord()
        Assert.True(oRecord.Record.Read(1))
        Dim oItem As New SageInvoiceItem()
        oItem.Link(oRecord)
        Assert.Equal("WIDGET", oItem.StockCode)
        Assert.Equal(2.5, oItem.UnitPrice)
        oItem.UnitPrice = 3
        Assert.True(oItem.Update())

        ' A new item object finds the unit price of 3 saved by Update above.
        Dim oFirst As SageInvoiceItem = New SageInvoiceItem().GetFirstInvoiceItem()
        Assert.Equal("WIDGET", oFirst.StockCode)
        Assert.Equal(3, oFirst.UnitPrice)
    End Sub

    <Fact>
    Public Sub GetFirstInvoiceItemIsNothingWhenNoItemIsHeld()
        ' With an empty data folder, no item exists and Nothing is returned.
        Assert.Null(New SageInvoiceItem().GetFirstInvoiceItem())
    End Sub

    <Fact>
    Public Sub SetupDataAndPriceListsAreSavedAndReadAgain()
        Dim oSetup As New SageSetupData12()
        oSetup.SalesTaxCode = 1
        oSetup.SalesNominalCode = "4000"
        Assert.True(oSetup.Record.Update())
        Dim oSetupRead As New SageSetupData12()
        ' Setup data is read with no key.
        Assert.True(oSetupRead.Record.Read())
        ' SalesTaxCode comes back as a Short, hence 1S.
        Assert.Equal(1S, oSetupRead.SalesTaxCode)
        Assert.Equal("4000", oSetupRead.SalesNominalCode)

        Dim oList As New SagePriceListRecord()
        oList.Reference = "TRADE"
        oList.Name = "Trade prices"
        oList.Type = SageDataObject140.priceTypes.Sales
        Assert.True(oList.Record.Update())
        Dim oPrice As New SagePriceRecord()
        ' The price uses the list's reference TRADE, and it is read back by that reference
        ' together with the stock code.
        oPrice.Reference = "TRADE"
        oPrice.StockCode = "WIDGET"
        oPrice.StoredPrice = 1.75
        oPrice.DiscountType = SageDataObject140.PriceListType.Markup
        Assert.True(oPrice.Record.Update())

        Dim oPriceRead As New SagePriceRecord()
        Assert.True(oPriceRead.Record.Read("TRADE", "WIDGET"))
        Assert.Equal(1.75, oPriceRead.StoredPrice)
        Assert.Equal(SageDataObject140.PriceListType.Markup, oPriceRead.DiscountType)
        ' SagePricing also uses the version 140 library.
        Assert.IsType(Of SageDataObject140.Pricing)(New SagePricing().Record)
    End Sub
End Class
