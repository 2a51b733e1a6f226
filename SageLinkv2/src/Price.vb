' Wraps three Sage data objects: a price list record, a price record and the pricing object. Each
' is created through the workspace inherited from the shared Sage connection base. The two record
' wrappers share a table that maps an enum to Sage field name strings, filled by the first
' constructor call. Each typed property reads or writes the matching entry in the record's Fields
' collection through that table. A failed object creation stops construction with an exception,
' and each Dispose releases the wrapped objects, forces a collection, then disposes the base
' connection.
Imports SageDataObject140
Public Class SagePriceListRecord
    Inherits SageConnection14
    Private _oRecord As SageDataObject140.PriceListRecord
    Private _oData As SageDataObject140.PriceListData
    ''' <summary>
    ''' Shared across all instances and filled once by the first constructor that gets past object
    ''' creation; FieldName reads from it on every property access.
    ''' </summary>
    Private Shared _vFieldNames As Dictionary(Of SagePriceListRecord.enumFieldName, String) = New Dictionary(Of SagePriceListRecord.enumFieldName, String)

#Region " Links to database "
    ''' <summary>
    ''' Each member selects one Sage field; the string sent to Sage comes from the shared table, not
    ''' from the enum value itself.
    ''' </summary>
    Public Enum enumFieldName
        eLastUpdated
        eName
        eReference
        eType
    End Enum
    ''' <summary>
    ''' Looks the enum up in the shared table, so eName gives "NAME"; a value with no entry raises
    ''' KeyNotFoundException from the dictionary indexer.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function
    Public ReadOnly Property Record() As PriceListRecord
        Get
            Return _oRecord
        End Get
    End Property
    Public ReadOnly Property Data() As PriceListData
        Get
            Return _oData
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes go straight to the live record's field, so nothing is cached here; the
    ''' getter converts the field's Object value to Date implicitly and throws if it cannot.
    ''' </summary>
    Public Property LastUpdated() As Date
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eLastUpdated)).Value
        End Get
        Set(ByVal Value As Date)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eLastUpdated)).Value = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eName)).Value
        End Get
        Set(ByVal Value As String)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eName)).Value = Value
        End Set
    End Property
    Public Property Reference() As String
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eReference)).Value
        End Get
        Set(ByVal Value As String)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eReference)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' The field value is converted to and from priceTypes on each access rather than stored in
    ''' this class.
    ''' </summary>
    Public Property [Type]() As priceTypes
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eType)).Value
        End Get
        Set(ByVal Value As priceTypes)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eType)).Value = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The implicit base constructor runs before this body, so any workspace setup it does happens
    ''' before these CreateObject calls.
    ''' </summary>
    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("PriceListRecord")
        Me._oData = Me.Workspace.CreateObject("PriceListData")

        ' Both objects are created before either is checked, so a missing data object is reported
        ' only after the record object has already been created.
        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create Sage PriceListRecord")
        If Me._oData Is Nothing Then Throw New Exception("Unable to create Sage PriceListData")

        ' Only the first successful construction fills the table; later instances reuse it.
        ' Without this guard, Add would throw on the duplicate keys.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eLastUpdated, "LAST_UPDATED")
            _vFieldNames.Add(enumFieldName.eName, "NAME")
            _vFieldNames.Add(enumFieldName.eReference, "REFERENCE")
            _vFieldNames.Add(enumFieldName.eType, "TYPE")
        End If
    End Sub

    ''' <summary>
    ''' Drops the references and forces a collection so the COM record and data can be released
    ''' before the base connection is disposed.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        Me._oData = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class

Public Class SagePriceRecord
    Inherits SageConnection14
    Private _oRecord As SageDataObject140.PriceRecord
    ''' <summary>
    ''' Separate from the price list table because the enum type differs; filled the same way by the
    ''' first constructor.
    ''' </summary>
    Private Shared _vFieldNames As Dictionary(Of SagePriceRecord.enumFieldName, String) = New Dictionary(Of SagePriceRecord.enumFieldName, String)

#Region " Links to database "
    Public Enum enumFieldName
        eDiscountType
        eExtRef
        eReference
        eStockCode
        eStoredPrice
        eType
        eValueOrPercentage
    End Enum
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function
    Public ReadOnly Property Record() As PriceRecord
        Get
            Return _oRecord
        End Get
    End Property

    ''' <summary>
    ''' Converts between the DISCOUNT_TYPE field and PriceListType each time it is read or set.
    ''' </summary>
    Public Property DiscountType() As PriceListType
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eDiscountType)).Value
        End Get
        Set(ByVal Value As PriceListType)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eDiscountType)).Value = Value
        End Set
    End Property
    Public Property ExtRef() As String
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eExtRef)).Value
        End Get
        Set(ByVal Value As String)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eExtRef)).Value = Value
        End Set
    End Property
    Public Property Reference() As String
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eReference)).Value
        End Get
        Set(ByVal Value As String)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eReference)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' The STORED_PRICE field converts implicitly to Double, so an empty or non-numeric value makes
    ''' the getter throw.
    ''' </summary>
    Public Property StoredPrice() As Double
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eStoredPrice)).Value
        End Get
        Set(ByVal Value As Double)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eStoredPrice)).Value = Value
        End Set
    End Property
    Public Property StockCode() As String
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal Value As String)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value = Value
        End Set
    End Property
    Public Property [Type]() As priceTypes
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eType)).Value
        End Get
        Set(ByVal Value As priceTypes)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eType)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Bound to the field named VALUE through eValueOrPercentage, even though the property name
    ''' differs from the enum member.
    ''' </summary>
    Public Property PercentageValue() As Double
        Get
            Return Me.Record.Fields.Item(Me.FieldName(enumFieldName.eValueOrPercentage)).Value
        End Get
        Set(ByVal Value As Double)
            Me.Record.Fields.Item(Me.FieldName(enumFieldName.eValueOrPercentage)).Value = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Same setup as the price list wrapper, but only a record object is created and seven field
    ''' names are registered.
    ''' </summary>
    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("PriceRecord")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create Sage PriceRecord")

        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eDiscountType, "DISCOUNT_TYPE")
            _vFieldNames.Add(enumFieldName.eExtRef, "EXT_REF")
            _vFieldNames.Add(enumFieldName.eReference, "REFERENCE")
            _vFieldNames.Add(enumFieldName.eStoredPrice, "STORED_PRICE")
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eType, "TYPE")
            _vFieldNames.Add(enumFieldName.eValueOrPercentage, "VALUE")
        End If
    End Sub

    ''' <summary>
    ''' Clears the record reference and forces a collection before the base connection is disposed,
    ''' matching the price list wrapper's order.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class

Public Class SagePricing
    Inherits SageConnection14
    ''' <summary>
    ''' Unlike the record wrappers, this class keeps no field table and exposes the raw Pricing
    ''' object, so callers work with its own members directly.
    ''' </summary>
    Private _oRecord As SageDataObject140.Pricing

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject140.Pricing
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        ' Throws if the workspace returns no Pricing object, so a constructed instance always
        ' holds one until Dispose.
        Me._oRecord = Me.Workspace.CreateObject("Pricing")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage Pricing object")
    End Sub

    ''' <summary>
    ''' Same teardown order as the record wrappers: drop the reference, collect, then dispose the
    ''' base connection.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class
