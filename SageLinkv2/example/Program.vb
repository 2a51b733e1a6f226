''' <summary>
''' Creates a customer account and a stock item in a company's data, posts a sales order with two
''' lines, and prints them as read back. Usage: SageLinkExample dataFolder user password
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        ' These three values are shared, so they are set before any record or order object below
        ' is created.
        SageConnection.DataPath = args(0)
        SageConnection.UserName = args(1)
        SageConnection.Password = args(2)

        Dim oCustomer As New SageSalesRecord15()
        oCustomer.AccountRef = "EXAMPLE01"
        oCustomer.Name = "Example Trading Ltd"
        oCustomer.Address1 = "1 Market Street"
        oCustomer.Record.Update()
        oCustomer.Data.Update()

        Dim oStock As New SageStockRecord15()
        oStock.StockCode = "WIDGET"
        oStock.Description = "Blue widget"
        oStock.SalesPrice = 2.5
        oStock.Record.Update()

        Dim oOrder As New SageSOPPost15()
        oOrder.Record.Header("ACCOUNT_REF").Value = oCustomer.AccountRef
        ' Each line object is built against oOrder, which is how it is tied to that order.
        Dim oLine1 As New SageSOPItemRecord15(oOrder)
        oLine1.StockCode = "WIDGET"
        oLine1.Description = "Blue widget"
        oLine1.Quantity = 4
        oLine1.UnitPrice = 2.5
        Dim oLine2 As New SageSOPItemRecord15(oOrder)
        oLine2.StockCode = "S1"
        oLine2.Description = "Delivery"
        oLine2.Quantity = 1
        oLine2.UnitPrice = 5
        oOrder.Record.Update()
        ' The number is read from the header only after Update, and is the key used to read the
        ' order back below.
        Dim nOrder As Integer = oOrder.Record.Header("ORDER_NUMBER").Value

        ' Fresh objects are used for the read-back, so the printed values come from what was
        ' stored.
        Dim oReadCustomer As New SageSalesRecord15()
        oReadCustomer.Record.Read(oCustomer.AccountRef)
        Console.WriteLine("Customer {0}: {1}, {2}", oReadCustomer.AccountRef, oReadCustomer.Name, oReadCustomer.Address1)
        Dim oReadStock As New SageStockRecord15()
        oReadStock.Record.Read("WIDGET")
        Console.WriteLine("Stock {0}: {1} at {2}", oReadStock.StockCode, oReadStock.Description, oReadStock.SalesPrice)
        Dim oReadOrder As New SageSOPPost15()
        oReadOrder.Record.Read(nOrder)
        Console.WriteLine("Sales order {0} for {1}", nOrder, oReadOrder.Record.Header("ACCOUNT_REF").Value)
        ' Lines are printed through raw field names on each item, so each name must match a field
        ' of the item.
        For Each oItem In oReadOrder.Record.Items
            Console.WriteLine("  {0} {1} x{2} at {3}", oItem.Fields("STOCK_CODE").Value, oItem.Fields("DESCRIPTION").Value, oItem.Fields("QTY_ORDER").Value, oItem.Fields("UNIT_PRICE").Value)
        Next
    End Sub
End Module
