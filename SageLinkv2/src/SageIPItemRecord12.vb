' Wraps one line item added to a Sage invoice posting and exposes that item's fields as typed
' properties. Each property works the same way: it looks up the Sage field name for its enum value
' in a shared map, then reads or writes that field's Value, converting with CStr, CInt, CDbl or
' CShort. The constructor creates the item on the posting passed to it and fills the name map, so
' every property can resolve its field once an instance exists. Dispose closes the item before the
' base connection is disposed.
Imports System.Collections.Generic
Imports System.Linq
Imports SDO1 = SageDataObject120
Imports SageDataObject120

Public Class SageIPItemRecord12
    Inherits SageConnection12
#Region " Private Variables and Public Constants "
    Private _oRecord As InvoiceItem
    ''' <summary>
    ''' Shared by all instances and filled only once, by the first constructor call, so later
    ''' instances reuse the same field names.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)
#End Region
#Region " Sys Pro UDF "
    Public Enum enumFieldName
        eStockCode
        eDescription
        eQuantityOrdered
        eNetAmount
        eUnitPrice
        eVAT
        eTaxCode
        eNominalCode
        eDiscountAmount
        eDiscountRate
    End Enum


    ''' <summary>
    ''' Resolves an enum value to its Sage field name through the shared map, which the constructor
    ''' fills with all ten enum values.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function

#End Region
#Region " Constructors "

#End Region
#Region " Public Methods "

    ''' <summary>
    ''' Gives callers the underlying Sage item for any field that has no typed property here.
    ''' </summary>
    Public ReadOnly Property Record As InvoiceItem
        Get
            Return _oRecord
        End Get
    End Property
    Public Property StockCode() As String
        Get
            Return CStr(_oRecord.Fields(FieldName(enumFieldName.eStockCode)).Value)
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eStockCode)).Value = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return CStr(_oRecord.Fields(FieldName(enumFieldName.eDescription)).Value)
        End Get
        Set(ByVal value As String)
            ' Mid(value, 1, 60) keeps at most the first 60 characters, so a 75-character
            ' description is stored as its first 60 while shorter text is stored whole.
            _oRecord.Fields(FieldName(enumFieldName.eDescription)).Value = Mid(value, 1, 60)
        End Set
    End Property

    Public Property Quantity() As Integer
        Get
            ' CInt raises InvalidCastException if the stored value cannot be converted to an
            ' integer.
            Return CInt(_oRecord.Fields(FieldName(enumFieldName.eQuantityOrdered)).Value)
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eQuantityOrdered)).Value = value
        End Set
    End Property

    Public Property NetAmount() As Double
        Get
            Return CDbl(_oRecord.Fields(FieldName(enumFieldName.eNetAmount)).Value)
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eNetAmount)).Value = value
        End Set
    End Property

    Public Property UnitPrice() As Double
        Get
            Return CDbl(_oRecord.Fields(FieldName(enumFieldName.eUnitPrice)).Value)
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eUnitPrice)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the TAX_AMOUNT field, so this holds an amount of tax rather than a rate.
    ''' </summary>
    Public Property VAT() As Double
        Get
            Return CDbl(_oRecord.Fields(FieldName(enumFieldName.eVAT)).Value)
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eVAT)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' The tax code is held as a Short, so CShort fails on any stored value outside that range.
    ''' </summary>
    Public Property TaxCode() As Short
        Get
            Return CShort(_oRecord.Fields(FieldName(enumFieldName.eTaxCode)).Value)
        End Get
        Set(ByVal value As Short)
            _oRecord.Fields(FieldName(enumFieldName.eTaxCode)).Value = value
        End Set
    End Property

    Public Property NominalCode() As String
        Get
            Return CStr(_oRecord.Fields(FieldName(enumFieldName.eNominalCode)).Value)
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eNominalCode)).Value = value
        End Set
    End Property
    Public Property DiscountAmount() As Double
        Get
            Return CDbl(_oRecord.Fields(FieldName(enumFieldName.eDiscountAmount)).Value)
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eDiscountAmount)).Value = value
        End Set
    End Property

    Public Property DiscountRate() As Double
        Get
            Return CDbl(_oRecord.Fields(FieldName(enumFieldName.eDiscountRate)).Value)
        End Get
        Set(ByVal value As Double)
            _oRecord.Fields(FieldName(enumFieldName.eDiscountRate)).Value = value
        End Set
    End Property

    Public Sub New(oIP As SageIPPost12)
        MyBase.New

        ' Adding to the posting's Items collection attaches the new line to that invoice, so each
        ' instance adds one more line.
        _oRecord = oIP.Record.Items.Add

        If _oRecord Is Nothing Then Throw New Exception("Unable to create Sage InvoiceItem")

        ' The Count check limits filling to the first construction, because calling Add again with
        ' an existing key would throw ArgumentException.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eQuantityOrdered, "QTY_ORDER")
            _vFieldNames.Add(enumFieldName.eStockCode, "STOCK_CODE")
            _vFieldNames.Add(enumFieldName.eDescription, "DESCRIPTION")
            _vFieldNames.Add(enumFieldName.eNetAmount, "NET_AMOUNT")
            _vFieldNames.Add(enumFieldName.eUnitPrice, "UNIT_PRICE")
            _vFieldNames.Add(enumFieldName.eVAT, "TAX_AMOUNT")
            _vFieldNames.Add(enumFieldName.eTaxCode, "TAX_CODE")
            _vFieldNames.Add(enumFieldName.eNominalCode, "NOMINAL_CODE")
            _vFieldNames.Add(enumFieldName.eDiscountAmount, "DISCOUNT_AMOUNT")
            _vFieldNames.Add(enumFieldName.eDiscountRate, "DISCOUNT_RATE")
        End If
    End Sub
    ''' <summary>
    ''' Overloads hides the base Dispose, so the item is closed and released here before the base
    ''' class disposes its connection.
    ''' </summary>
    Public Overloads Sub Dispose()

        If _oRecord IsNot Nothing Then _oRecord.Close()
        ' Clearing the reference means a second Dispose call skips Close.
        _oRecord = Nothing

        GC.Collect()

        MyBase.Dispose()
    End Sub
#End Region
#Region " Private Methods "

#End Region
#Region " Event Handlers "
#End Region
End Class
