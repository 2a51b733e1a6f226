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

    Public Interface ISalesRecord
        Inherits SdoCore.ISalesRecord
    End Interface

    Public Class SalesRecord
        Inherits SalesRecordBase
        Implements ISalesRecord
    End Class

    Public Interface ISalesData
        Inherits SdoCore.ISalesData
    End Interface

    Public Class SalesData
        Inherits SalesDataBase
        Implements ISalesData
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

    Public Interface ISopPost
        Inherits IPost(Of SopItem)
    End Interface

    Public Class SopPost
        Inherits Post(Of SopItem)
        Implements ISopPost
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
