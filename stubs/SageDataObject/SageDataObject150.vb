' Stand-in for the accounting program's version 15 data objects: thin classes over DataObjects.vb.
Imports SdoCore

Namespace SageDataObject150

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
        ReadOnly Property Fields As Fields
        Property Memo As String
    End Interface

    Public Class SalesRecord
        Inherits SalesRecordBase
        Implements ISalesRecord

        Private ReadOnly Property ISalesRecord_Fields As Fields Implements ISalesRecord.Fields
            Get
                Return Fields
            End Get
        End Property

        Private Property ISalesRecord_Memo As String Implements ISalesRecord.Memo
            Get
                Return Memo
            End Get
            Set(ByVal value As String)
                Memo = value
            End Set
        End Property
    End Class

    Public Interface ISalesData
        ReadOnly Property Fields As Fields
    End Interface

    Public Class SalesData
        Inherits DataObject
        Implements ISalesData

        Private ReadOnly Property ISalesData_Fields As Fields Implements ISalesData.Fields
            Get
                Return Fields
            End Get
        End Property
    End Class

    Public Class StockRecord
        Inherits DataObject
    End Class

    Public Class SplitData
        Inherits DataObject
    End Class

    Public Class TransactionPost
        Inherits Post(Of SplitData)

        Protected Overrides ReadOnly Property NumberField As String
            Get
                Return "TRAN_NUMBER"
            End Get
        End Property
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

        Protected Overrides ReadOnly Property NumberField As String
            Get
                Return "ORDER_NUMBER"
            End Get
        End Property
    End Class
End Namespace
