' Wraps one line of a sales order that was added to a parent posting's record. Its typed
' properties read and write that line's fields by name through the line's Fields collection. The
' constructor appends a new item to the parent's Items collection, so each instance is a new line.
' On first use the constructor also fills a shared map from enum values to field names, which
' every property looks up. Dispose closes the item, drops the reference, forces a garbage
' collection and then runs the base disposal.
Imports SDO150 = SageDataObject150

Public Class SageSOPItemRecord15 : Inherits SageConnection15

    Private _oRecord As SDO150.SopItem
    ''' <summary>
    ''' Shared by all instances and filled once by the first constructor that gets past item
    ''' creation, so later instances reuse the same map.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    Public Enum enumFieldName
        eStockCode
        eDescription
        eQuantityOrdered
        eNetAmount
        eUnitPrice
        eVAT
        eTaxCode
        eNominalCode
    End Enum

    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        ' All eight enum values are added in the constructor, so any defined value resolves. A
        ' value outside the enum makes the dictionary indexer throw KeyNotFoundException.
        Return _vFieldNames(eFieldName)
    End Function

    Public ReadOnly Property Record() As SDO150.SopItem
        Get
            Return _oRecord
        End Get
    End Property


#Region "Properties"

    Public Property StockCode() As String
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields.Item(FieldName(enumFieldName.eStockCode)).Value = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal Value As String)
            ' Only the first 60 characters are stored, so a 75-character description keeps
            ' characters 1 to 60 and shorter text is unchanged.
            _oRecord.Fields.Item(FieldName(enumFieldName.eDescription)).Value = Mid(Value, 1, 60)
        End Set
    End Property

    Public Property Quantity() As Integer
        Get
            ' The field value comes back as an Object and is converted to Integer on return by
            ' late-bound conversion.
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eQuantityOrdered)).Value
        End Get
        Set(ByVal Value As Integer)
            _oRecord.Fields.Item(FieldName(enumFieldName.eQuantityOrdered)).Value = Value
        End Set
    End Property


    Public Property NetAmount() As Double
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eNetAmount)).Value
        End Get
        Set(ByVal Value As Double)
            _oRecord.Fields.Item(FieldName(enumFieldName.eNetAmount)).Value = Value
        End Set
    End Property

    Public Property UnitPrice() As Double
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eUnitPrice)).Value
        End Get
        Set(ByVal Value As Double)
            _oRecord.Fields.Item(FieldName(enumFieldName.eUnitPrice)).Value = Value
        End Set
    End Property

    Public Property VAT() As Double
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eVAT)).Value
        End Get
        Set(ByVal Value As Double)
            _oRecord.Fields.Item(FieldName(enumFieldName.eVAT)).Value = Value
        End Set
    End Property

    Public Property TaxCode() As Short
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eTaxCode)).Value
        End Get
        Set(ByVal Value As Short)
            _oRecord.Fields.Item(FieldName(enumFieldName.eTaxCode)).Value = Value
        End Set
    End Property

    Public Property NominalCode() As String
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eNominalCode)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields.Item(FieldName(enumFieldName.eNominalCode)).Value = Value
        End Set
    End Property

#End Region


    Public Sub New(ByVal oSOP As SageSOPPost15)
        ' Every construction appends a fresh item to the parent record's Items collection, so
        ' building two instances adds two lines.
        _oRecord = oSOP.Record.Items.Add
        If _oRecord Is Nothing Then
            Throw New Exception("Unable to create Sage SopItem")
        End If
        ' The map is only filled while it is empty, which stops Add from throwing on duplicate
        ' keys when later instances are built.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eQuantityOrdered, "QTY_ORDER")
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eNetAmount, "NET_AMOUNT")
            _vFieldNames.Add(enumFieldName.eUnitPrice, "UNIT_PRICE")
            ' The VAT property is stored in the TAX_AMOUNT field.
            _vFieldNames.Add(enumFieldName.eVAT, "TAX_AMOUNT")
            _vFieldNames.Add(enumFieldName.eTaxCode, "TAX_CODE")
            _vFieldNames.Add(enumFieldName.eNominalCode, "NOMINAL_CODE")
        End If
    End Sub

    Public Overloads Sub Dispose()
        If Not _oRecord Is Nothing Then
            _oRecord.Close()
        End If
        ' The reference is cleared before GC.Collect, so the collection can reclaim the closed
        ' item's wrapper.
        _oRecord = Nothing
        GC.Collect()
        MyBase.Dispose()
    End Sub

End Class
