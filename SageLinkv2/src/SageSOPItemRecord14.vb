''' <summary>
''' Wraps one line item of a Sage sales order and exposes eight of its fields as typed properties,
''' from stock code and description through prices, tax and nominal code. Constructing an instance
''' adds the item to the order behind the given post wrapper; when the item is created and the
''' shared name map is still empty, the constructor loads the Sage field names into it. Each
''' property looks up its field name with FieldName and reads or assigns the matching entry of the
''' item's Fields collection. Once Dispose has closed and dropped the item, the properties can no
''' longer be used.
''' </summary>
Public Class SageSOPItemRecord14
    Inherits SageConnection14

    Private _oRecord As SageDataObject140.SopItem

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

    ''' <summary>
    ''' All instances share this map, which only the constructor fills; FieldName throws
    ''' KeyNotFoundException for any enum value missing from it.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

    Public ReadOnly Property Record() As SageDataObject140.SopItem
        Get
            Return _oRecord
        End Get
    End Property


    Public Property StockCode() As String
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields.Item(FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property


    Public Property Description() As String
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal value As String)
            ' Text longer than 60 characters is cut to its first 60, so 75 characters become 60;
            ' anything shorter is stored as given.
            _oRecord.Fields.Item(FieldName(enumFieldName.eDescription)).Value = Mid(value, 1, 60)
        End Set
    End Property


    Public Property Quantity() As Integer
        Get
            ' Implicit conversion from the field's Object value to Integer rounds half to even, so
            ' a stored 2.5 reads as 2.
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eQuantityOrdered)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields.Item(FieldName(enumFieldName.eQuantityOrdered)).Value = value
        End Set
    End Property


    Public Property NetAmount() As Double
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eNetAmount)).Value
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields.Item(FieldName(enumFieldName.eNetAmount)).Value = value
        End Set
    End Property


    Public Property UnitPrice() As Double
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eUnitPrice)).Value
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields.Item(FieldName(enumFieldName.eUnitPrice)).Value = value
        End Set
    End Property


    ''' <summary>
    ''' Uses the TAX_AMOUNT field of the item.
    ''' </summary>
    Public Property VAT() As Double
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eVAT)).Value
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields.Item(FieldName(enumFieldName.eVAT)).Value = value
        End Set
    End Property

    Public Property TaxCode() As Short
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eTaxCode)).Value
        End Get
        Set(ByVal value As Short)
            _oRecord.Fields.Item(FieldName(enumFieldName.eTaxCode)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by NOMINAL_CODE, a key the constructor adds along with the other seven.
    ''' </summary>
    Public Property NominalCode() As String
        Get
            Return _oRecord.Fields.Item(FieldName(enumFieldName.eNominalCode)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields.Item(FieldName(enumFieldName.eNominalCode)).Value = value
        End Set
    End Property

    Public Sub New(ByVal oSOP As SageSOPPost14)
        MyBase.New()
        ' The item is added before the check below, so each construction grows the order by one
        ' line.
        _oRecord = oSOP.Record.Items.Add()

        'Check record creation
        If _oRecord Is Nothing Then
            Throw New Exception("Unable to create Sage SopItem")
        Else
            ' The map is filled on the first successful construction only; a second fill would
            ' throw because Dictionary.Add rejects keys it already holds.
            If _vFieldNames.Count = 0 Then
                _vFieldNames.Add(enumFieldName.eQuantityOrdered, "QTY_ORDER")
                _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
                _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
                _vFieldNames.Add(enumFieldName.eNetAmount, "NET_AMOUNT")
                _vFieldNames.Add(enumFieldName.eUnitPrice, "UNIT_PRICE")
                _vFieldNames.Add(enumFieldName.eVAT, "TAX_AMOUNT")
                _vFieldNames.Add(enumFieldName.eTaxCode, "TAX_CODE")
                _vFieldNames.Add(enumFieldName.eNominalCode, "NOMINAL_CODE")
            End If

        End If

    End Sub

    Public Sub Dispose()

        ' Skips Close when the record is Nothing, as it is after an earlier Dispose, so closing
        ' happens at most once.
        If Not _oRecord Is Nothing Then
            _oRecord.Close()
        End If

        _oRecord = Nothing

        System.GC.Collect()

        MyBase.Dispose()

    End Sub

End Class
