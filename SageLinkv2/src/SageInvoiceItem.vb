' Wraps a Sage InvoiceItem record, created from the inherited Workspace, and exposes its fields as
' typed properties that read and write through the record's Fields collection by column name. The
' constructor creates the record and, on the first construction, fills a shared map from enum
' values to Sage field names, which every property relies on through FieldName. Link replaces the
' wrapped record with the object returned by an invoice record's Link, Update writes changes back,
' and Dispose drops the record before the base class cleans up.
Imports SageDataObject140

Public Class SageInvoiceItem
    Inherits SageConnection14

    Private _oRecord As SageDataObject140.InvoiceItem
    ''' <summary>
    ''' Shared by all instances and filled once by the first constructor. The Count = 0 check stops
    ''' a second fill, since Dictionary.Add throws on a duplicate key.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    Public Function FieldName(ByVal eFieldName As enumFieldName) As String

        ' Item throws KeyNotFoundException for an enum value missing from the map, but New adds
        ' all ten members.
        Return _vFieldNames.Item(eFieldName)

    End Function
#Region "Properties"

    Public ReadOnly Property Record As InvoiceItem
        Get
            Return _oRecord
        End Get
    End Property

    Public Property Description As String
        Get
            ' The field value comes back as Object and Visual Basic converts it implicitly to the
            ' property's type; the setters likewise pass the typed value back as Object.
            Return _oRecord.Fields(FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDescription)).Value = value
        End Set
    End Property

    Public Property InvoiceNumber As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eInvoiceNumber)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eInvoiceNumber)).Value = value
        End Set
    End Property

    Public Property ItemID As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eItemID)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eItemID)).Value = value
        End Set
    End Property

    Public Property ItemNumber As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eItemNumber)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eItemNumber)).Value = value
        End Set
    End Property

    Public Property NextItemID As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eNextItemID)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eNextItemID)).Value = value
        End Set
    End Property

    Public Property PreviousItemID As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.ePrevItemID)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.ePrevItemID)).Value = value
        End Set
    End Property

    Public Property StockCode As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property

    Public Property UnitOfSale As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eUnitOfSale)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eUnitOfSale)).Value = value
        End Set
    End Property

    Public Property UnitPrice As Double
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eUnitPrice)).Value
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eUnitPrice)).Value = value
        End Set
    End Property

    Public Property QuantityOrdered As Double
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eQuantityOrdered)).Value
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eQuantityOrdered)).Value = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds a new wrapper with its own freshly created record instead of using this instance's
    ''' record. It returns that wrapper positioned on the first item, or Nothing when MoveFirst
    ''' reports no row.
    ''' </summary>
    Public Function GetFirstInvoiceItem() As SageInvoiceItem
        Dim oInvoiceItem As New SageInvoiceItem

        If oInvoiceItem.Record.MoveFirst() Then Return oInvoiceItem
        Return Nothing
    End Function

    Public Function Update() As Boolean

        ' Passes through the Boolean result of the Sage record's Update.
        If _oRecord.Update = False Then Return False

        Return True

    End Function

    Public Sub Link(ByVal oInvoiceRecord As SageInvoiceRecord)

        ' From here on the properties read and write the linked object, and the record created in
        ' New is no longer referenced.
        _oRecord = oInvoiceRecord.Record.Link

    End Sub

#Region "Construction"
    Public Sub New()

        ' Workspace comes from SageConnection14. If creation fails, the exception is thrown before
        ' the field map is touched, so the map stays empty until a later construction succeeds.
        _oRecord = Workspace.CreateObject("InvoiceItem")
        If _oRecord Is Nothing Then Throw New System.Exception("Unable to create Sage InvoiceItem")


        ' The first instance finds Count 0 and adds ten entries; any later instance finds 10 and
        ' skips the block.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eInvoiceNumber, "INVOICE_NUMBER")
            _vFieldNames.Add(enumFieldName.eItemID, "ITEM_ID")
            _vFieldNames.Add(enumFieldName.eItemNumber, "ITEM_NUMBER")
            _vFieldNames.Add(enumFieldName.eNextItemID, "NEXT_ITEM")
            _vFieldNames.Add(enumFieldName.ePrevItemID, "PREV_ITEM")
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eUnitOfSale, "UNIT_OF_SALE")
            _vFieldNames.Add(enumFieldName.eUnitPrice, "UNIT_PRICE")
            _vFieldNames.Add(enumFieldName.eQuantityOrdered, "QTY_ORDER")
        End If
    End Sub

    ''' <summary>
    ''' Overloads hides the base Dispose by signature. It clears the record reference and forces a
    ''' collection before the base class releases its own resources.
    ''' </summary>
    Overloads Sub Dispose()

        _oRecord = Nothing

        System.GC.Collect()

        MyBase.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Members are matched to Sage column names only by the Add calls in New; their declared order
    ''' plays no part in the lookup.
    ''' </summary>
    Public Enum enumFieldName
        eDescription
        eInvoiceNumber
        eItemID
        eItemNumber
        eNextItemID
        ePrevItemID
        eStockCode
        eUnitOfSale
        eQuantityOrdered
        eUnitPrice
    End Enum

End Class
