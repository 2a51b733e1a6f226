' Stand-in for the accounting program's version 14 data objects: thin classes over DataObjects.vb.
Imports SdoCore

Namespace SageDataObject140

    Public Class SDOEngine
        Inherits Engine(Of WorkSpace)
    End Class

    Public Class WorkSpace
        Inherits WorkSpaceBase
    End Class

    Public Enum TransType
        SalesInvoice = 1
        SalesCredit = 2
        SalesReceipt = 3
        PurchaseInvoice = 6
        BankPayment = 11
        BankReceipt = 12
    End Enum

    Public Class SalesRecord
        Inherits SalesRecordBase
    End Class

    Public Class SalesData
        Inherits DataObject
    End Class

    Public Class StockRecord
        Inherits DataObject
    End Class

    Public Class SplitData
        Inherits DataObject
    End Class

    Public Class TransactionPost
        Inherits Post(Of SplitData)
    End Class

    Public Class SopItem
        Inherits DataObject
    End Class

    Public Class SopPost
        Inherits Post(Of SopItem)
    End Class

    Public Class InvoiceItem
        Inherits DataObject
    End Class

    Public Class InvoiceRecord
        Inherits InvoiceRecordBase(Of InvoiceItem)
    End Class

    Public Enum priceTypes
        Sales = 0
        Purchase = 1
    End Enum

    Public Enum PriceListType
        Discount = 0
        Markup = 1
        FixedPrice = 2
    End Enum

    Public Class PriceListRecord
        Inherits DataObject
    End Class

    Public Class PriceListData
        Inherits DataObject
    End Class

    Public Class PriceRecord
        Inherits DataObject
    End Class

    Public Class Pricing
        Inherits DataObject
    End Class
End Namespace
