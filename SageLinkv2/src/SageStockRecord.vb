' Wraps a stock record from four numbered versions of the SageDataObject library, one class per
' version, each inheriting the matching connection class whose Workspace creates the record. Each
' constructor creates the underlying record. On the first construction of that class, it also
' fills a shared map from the nested enum to the field-name strings that key the record's Fields
' collection. Every typed property resolves its enum member through FieldName and reads or writes
' that field's Value directly on the live record, so nothing is cached locally. Dispose drops the
' record before disposing the base connection, so no property may be used afterwards.
Imports SageDataObject120
Imports SageDataObject130
Imports SageDataObject140
Imports SageDataObject150
''' <summary>
''' Version-12 wrapper. Unlike the other three classes, its enum and map also carry the nominal code
''' field, so NominalCode exists only here.
''' </summary>
Public Class SageStockRecord12
    Inherits SageConnection12

#Region "Declarations"

    ''' <summary>
    ''' Members are numbered from 0 in declaration order, so eStockCode is 0 and eNominalCode is 7.
    ''' The values serve only as dictionary keys. Any member added here also needs a matching entry
    ''' in the constructor, or FieldName will throw for it.
    ''' </summary>
    Enum enumFieldName
        eStockCode = 0
        eDescription
        eDepartmentNumber
        eLocation
        eQuantityInStock
        eSalesPrice
        eStockCategory
        eNominalCode
    End Enum

    ''' <summary>
    ''' The live record object that every property reads and writes. The constructor sets it once
    ''' and Dispose clears it.
    ''' </summary>
    Private _oRecord As SageDataObject120.StockRecord

    ''' <summary>
    ''' Shared by all instances of this class and filled by whichever constructor first finds it
    ''' empty. Each of the four classes has its own map, because the key enum is nested in each
    ''' class.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)()

#End Region


#Region "Functions"

    ''' <summary>
    ''' Looks up the record field key for an enum member; for example, eSalesPrice gives
    ''' "SALES_PRICE". A member without an entry raises KeyNotFoundException rather than returning
    ''' Nothing.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

#End Region


#Region "Properites"

    ''' <summary>
    ''' Exposes the underlying record so callers can reach members of it that this wrapper does not
    ''' surface. It returns Nothing after Dispose.
    ''' </summary>
    Public ReadOnly Property Record() As SageDataObject120.StockRecord
        Get
            Return _oRecord
        End Get
    End Property

    ''' <summary>
    ''' Each property follows the same path: FieldName turns the enum member into a key, Fields.Item
    ''' finds that field on the record, and Value is read or assigned. Reading StockCode, for
    ''' instance, fetches Fields.Item("STOCK_CODE").Value.
    ''' </summary>
    Public Property StockCode() As String
        Get
            ' Value comes back late-bound and is converted implicitly to the property's type, so a
            ' stored value that cannot convert raises InvalidCastException here.
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal value As String)
            ' Writing only changes the field on the in-memory record object; this class calls no
            ' save method on it.
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value = value
        End Set
    End Property

    Public Property DepartmentNumber() As Integer
        Get
            ' The field value is converted to Integer on read. A fractional value would be rounded
            ' to even (2.5 becomes 2), and a value beyond the Integer range raises
            ' OverflowException.
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value = value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Quantities are kept as Double, so a fractional quantity such as 2.5 passes through unchanged
    ''' in both directions.
    ''' </summary>
    Public Property QuantityInStock() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value = value
        End Set
    End Property

    Public Property SalesPrice() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value = value
        End Set
    End Property

    Public Property StockCategory() As Integer
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Only this version-12 class maps this field; its key "NOMINAL_CODE" is the last entry the
    ''' constructor adds.
    ''' </summary>
    Public Property NominalCode() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eNominalCode)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eNominalCode)).Value = value
        End Set
    End Property

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Creates the record before touching the shared map, so a failed creation leaves the map as it
    ''' was.
    ''' </summary>
    Sub New()
        ' DirectCast passes Nothing through unchanged but raises InvalidCastException if the
        ' created object has another type, so the check below catches only the Nothing case.
        _oRecord = DirectCast(Workspace.CreateObject("StockRecord"), SageDataObject120.StockRecord)
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage StockRecord")
        ' The map is filled only while empty, so later constructions reuse it. Without this guard,
        ' a second construction would add existing keys again and raise ArgumentException.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eDepartmentNumber, "DEPT_NUMBER")
            _vFieldNames.Add(enumFieldName.eLocation, "LOCATION")
            _vFieldNames.Add(enumFieldName.eQuantityInStock, "QTY_IN_STOCK")
            _vFieldNames.Add(enumFieldName.eSalesPrice, "SALES_PRICE")
            _vFieldNames.Add(enumFieldName.eStockCategory, "STOCK_CAT")
            _vFieldNames.Add(enumFieldName.eNominalCode, "NOMINAL_CODE")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clears the record reference first so the forced collection that follows can reclaim it, then
    ''' disposes the base connection. Afterwards Record is Nothing, and every field property raises
    ''' NullReferenceException.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
''' <summary>
''' Version-13 wrapper with the same layout as the version-12 class but without the nominal code
''' field; its record type comes from SageDataObject130.
''' </summary>
Public Class SageStockRecord13
    Inherits SageConnection13

#Region "Declarations"

    ''' <summary>
    ''' Seven members numbered 0 to 6. There is no eNominalCode here, so code that uses it on the
    ''' version-12 class will not compile against this enum.
    ''' </summary>
    Enum enumFieldName
        eStockCode = 0
        eDescription
        eDepartmentNumber
        eLocation
        eQuantityInStock
        eSalesPrice
        eStockCategory
    End Enum

    Private _oRecord As SageDataObject130.StockRecord

    ''' <summary>
    ''' Separate from the version-12 map; this class's own constructor fills it with seven entries.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)()

#End Region


#Region "Functions"

    ''' <summary>
    ''' Same lookup as the version-12 class, keyed by this class's nested enum; a missing entry
    ''' raises KeyNotFoundException.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

#End Region


#Region "Properites"

    Public ReadOnly Property Record() As SageDataObject130.StockRecord
        Get
            Return _oRecord
        End Get
    End Property

    Public Property StockCode() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value = value
        End Set
    End Property

    Public Property DepartmentNumber() As Integer
        Get
            ' As in the version-12 class, the late-bound value is converted to Integer, so a
            ' fractional or out-of-range field value is rounded or overflows here.
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value = value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value = value
        End Set
    End Property

    Public Property QuantityInStock() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value = value
        End Set
    End Property

    Public Property SalesPrice() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value = value
        End Set
    End Property

    Public Property StockCategory() As Integer
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value = value
        End Set
    End Property

#End Region


#Region "Constructors"

    Sub New()
        ' The record is created through the Workspace inherited from SageConnection13, so it comes
        ' from the connection this instance represents.
        _oRecord = DirectCast(Workspace.CreateObject("StockRecord"), SageDataObject130.StockRecord)
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage StockRecord")
        ' Guarded the same way as the version-12 constructor; only the first construction of this
        ' class adds the seven keys.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eDepartmentNumber, "DEPT_NUMBER")
            _vFieldNames.Add(enumFieldName.eLocation, "LOCATION")
            _vFieldNames.Add(enumFieldName.eQuantityInStock, "QTY_IN_STOCK")
            _vFieldNames.Add(enumFieldName.eSalesPrice, "SALES_PRICE")
            _vFieldNames.Add(enumFieldName.eStockCategory, "STOCK_CAT")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Same teardown order as the other classes: drop the record, force a collection, then dispose
    ''' the inherited connection.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
''' <summary>
''' Version-14 wrapper, identical in shape to the version-13 class, with its record type taken from
''' SageDataObject140.
''' </summary>
Public Class SageStockRecord14
    Inherits SageConnection14

#Region "Declarations"

    Enum enumFieldName
        eStockCode = 0
        eDescription
        eDepartmentNumber
        eLocation
        eQuantityInStock
        eSalesPrice
        eStockCategory
    End Enum

    ''' <summary>
    ''' Typed against SageDataObject140, so the cast in the constructor fails with
    ''' InvalidCastException if Workspace yields a record of another version.
    ''' </summary>
    Private _oRecord As SageDataObject140.StockRecord

    ''' <summary>
    ''' Keyed by this class's own enum, so it shares no entries with the maps of the other versions.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)()

#End Region


#Region "Functions"

    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

#End Region


#Region "Properites"

    ''' <summary>
    ''' Returns the version-14 record itself; changes made through it are seen by the typed
    ''' properties, because they read the same object.
    ''' </summary>
    Public ReadOnly Property Record() As SageDataObject140.StockRecord
        Get
            Return _oRecord
        End Get
    End Property

    Public Property StockCode() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value = value
        End Set
    End Property

    Public Property DepartmentNumber() As Integer
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value = value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value = value
        End Set
    End Property

    Public Property QuantityInStock() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value = value
        End Set
    End Property

    Public Property SalesPrice() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value = value
        End Set
    End Property

    Public Property StockCategory() As Integer
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value = value
        End Set
    End Property

#End Region


#Region "Constructors"

    Sub New()
        ' Cast to the version-14 record type; a Nothing result is reported by the explicit
        ' exception on the next line.
        _oRecord = DirectCast(Workspace.CreateObject("StockRecord"), SageDataObject140.StockRecord)
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage StockRecord")
        ' Filled once per class with seven keys, matching the seven enum members above.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eDepartmentNumber, "DEPT_NUMBER")
            _vFieldNames.Add(enumFieldName.eLocation, "LOCATION")
            _vFieldNames.Add(enumFieldName.eQuantityInStock, "QTY_IN_STOCK")
            _vFieldNames.Add(enumFieldName.eSalesPrice, "SALES_PRICE")
            _vFieldNames.Add(enumFieldName.eStockCategory, "STOCK_CAT")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' After this call, Record returns Nothing, and the field properties raise
    ''' NullReferenceException on use.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
''' <summary>
''' Version-15 wrapper with the same seven fields as the version-13 and version-14 classes, built on
''' SageDataObject150 and SageConnection15.
''' </summary>
Public Class SageStockRecord15
    Inherits SageConnection15

#Region "Declarations"

    Enum enumFieldName
        eStockCode = 0
        eDescription
        eDepartmentNumber
        eLocation
        eQuantityInStock
        eSalesPrice
        eStockCategory
    End Enum

    ''' <summary>
    ''' Holds the version-15 record for this instance's lifetime, until Dispose clears it.
    ''' </summary>
    Private _oRecord As SageDataObject150.StockRecord

    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)()

#End Region


#Region "Functions"

    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

#End Region


#Region "Properites"

    ''' <summary>
    ''' Gives direct access to the version-15 record for anything the typed properties do not cover.
    ''' </summary>
    Public ReadOnly Property Record() As SageDataObject150.StockRecord
        Get
            Return _oRecord
        End Get
    End Property

    Public Property StockCode() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDescription)).Value = value
        End Set
    End Property

    Public Property DepartmentNumber() As Integer
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eDepartmentNumber)).Value = value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(Me.FieldName(enumFieldName.eLocation)).Value = value
        End Set
    End Property

    Public Property QuantityInStock() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eQuantityInStock)).Value = value
        End Set
    End Property

    Public Property SalesPrice() As Double
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value
        End Get
        Set(ByVal value As Double)
            Record.Fields.Item(Me.FieldName(enumFieldName.eSalesPrice)).Value = value
        End Set
    End Property

    Public Property StockCategory() As Integer
        Get
            Return Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(Me.FieldName(enumFieldName.eStockCategory)).Value = value
        End Set
    End Property

#End Region


#Region "Constructors"

    Sub New()
        ' Depends on the Workspace inherited from SageConnection15, which must be usable by the
        ' time this constructor runs.
        _oRecord = DirectCast(Workspace.CreateObject("StockRecord"), SageDataObject150.StockRecord)
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage StockRecord")
        ' The Count check is what keeps repeated constructions from re-adding the same keys.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eDepartmentNumber, "DEPT_NUMBER")
            _vFieldNames.Add(enumFieldName.eLocation, "LOCATION")
            _vFieldNames.Add(enumFieldName.eQuantityInStock, "QTY_IN_STOCK")
            _vFieldNames.Add(enumFieldName.eSalesPrice, "SALES_PRICE")
            _vFieldNames.Add(enumFieldName.eStockCategory, "STOCK_CAT")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Releases the record, forces a collection, then disposes the base connection; the instance
    ''' should not be used afterwards.
    ''' </summary>
    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
