' Stand-in for the accounting program's version 12 data objects: thin classes over DataObjects.vb.
Imports SdoCore

Namespace SageDataObject120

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

    Public Class InvoicePost
        Inherits Post(Of InvoiceItem)
    End Class

    Public Class SetupData
        Inherits DataObject
    End Class
End Namespace
