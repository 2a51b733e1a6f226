' Wraps a Sage SalesRecord and a SalesData object, both created through Workspace.CreateObject,
' and exposes their named fields as typed properties. Each property turns an enum key into a
' field-name string through a shared lookup table, then reads or writes Fields.Item(name).Value on
' the record. On the way out the value is converted with CStr, CBool or CInt. A few setters also
' copy the value into the SalesData object's field of the same name, and Memo skips the field
' table entirely. Dispose drops both objects and then hands off to the base class's Dispose.
Option Explicit On
Option Strict On

Public Class SageSalesRecord12
    Inherits SageConnection12

    ''' <summary>
    ''' Keys for the field-name table. The order of the members carries no meaning, because the
    ''' constructor maps each key to its name explicitly.
    ''' </summary>
    Public Enum enumFieldName
        eAccountRef
        eContactName
        eAddress1
        eAddress2
        eAddress3
        eAddress4
        eAddress5
        eCountry
        eName
        eEmail
        eTelephone
        eTelephone2
        eFax
        eDeliveryAddress1
        eDeliveryAddress2
        eDeliveryAddress3
        eDeliveryAddress4
        eDeliveryAddress5
        eDeliveryName
        eDeliveryTelephone
        ePriceListReference
        eTerms
        eTermsAgreedFlag
        eDefaultNominalCode
        eWWW
        eMemoOffset
        eMemoSize
        eAnalysis1
        eAnalysis2
        eAnalysis3
    End Enum
    ''' <summary>
    ''' Shared by every instance and filled only by the constructor. Until the first constructor
    ''' call completes, the table is empty.
    ''' </summary>
    Private Shared _vFieldNames As New System.Collections.Generic.Dictionary(Of enumFieldName, String)
    ''' <summary>
    ''' Looks up the Sage field name for a key, e.g. eDefaultNominalCode gives "DEF_NOM_CODE".
    ''' Dictionary.Item throws KeyNotFoundException for a key with no entry, and every typed
    ''' property below routes its field access through here.
    ''' </summary>
    Public Function FieldName(eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

    ''' <summary>
    ''' Both objects are set in the constructor and cleared in Dispose. After Dispose, every
    ''' property below dereferences Nothing and fails.
    ''' </summary>
    Private _oRecord As SageDataObject120.SalesRecord
    Private _oData As SageDataObject120.SalesData
    ''' <summary>
    ''' Returns the live object held in the field, not a copy, so writes made through it and writes
    ''' made through the wrapper properties land in the same record.
    ''' </summary>
    Public ReadOnly Property Record As SageDataObject120.SalesRecord
        Get
            Return _oRecord
        End Get
    End Property
    Public ReadOnly Property Data As SageDataObject120.SalesData
        Get
            Return _oData
        End Get
    End Property
    
    ''' <summary>
    ''' Memo is read and written through the record's Memo member rather than the Fields
    ''' collection. MemoOffset and MemoSize are separate fields.
    ''' </summary>
    Public Property Memo As String
        Get
            Return _oRecord.Memo
        End Get
        Set(value As String)
            _oRecord.Memo = value
        End Set
    End Property
    
    
    ''' <summary>
    ''' Writes go to both the record and the SalesData object so the two carry the same value. The
    ''' same pairing is used for Address1, Address5, CountryCode and Name, while every other setter
    ''' touches only the record.
    ''' </summary>
    Public Property AccountRef As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAccountRef)).Value)
        End Get
        Set(value As String)
            ' Keeps at most the first 8 characters, so "CUSTOMER01" becomes "CUSTOMER" and shorter
            ' values pass unchanged. A Nothing value fails here on Length before any field is
            ' written.
            If value.Length > 8 Then value = Left(value, 8)
            Record.Fields.Item(FieldName(enumFieldName.eAccountRef)).Value = value
            ' Receives the truncated value, the same one just written to the record.
            Data.Fields.Item(FieldName(enumFieldName.eAccountRef)).Value = value
        End Set
    End Property
    Public Property ContactName As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eContactName)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eContactName)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' One of the dual-write fields, whereas Address2 to Address4 write only to the record.
    ''' </summary>
    Public Property Address1 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAddress1)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress1)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eAddress1)).Value = value
        End Set
    End Property
    Public Property Address2 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAddress2)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress2)).Value = value
        End Set
    End Property
    Public Property Address3 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAddress3)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress3)).Value = value
        End Set
    End Property
    Public Property Address4 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAddress4)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress4)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' Like Address1, writes to both objects.
    ''' </summary>
    Public Property Address5 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAddress5)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress5)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eAddress5)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' The property name differs from its key: eCountry maps to the field COUNTRY_CODE.
    ''' </summary>
    Public Property CountryCode As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eCountry)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eCountry)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eCountry)).Value = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eName)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eName)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eName)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to the field "E_MAIL", not "EMAIL".
    ''' </summary>
    Public Property Email As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eEmail)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eEmail)).Value = value
        End Set
    End Property
    Public Property Telephone As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eTelephone)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eTelephone)).Value = value
        End Set
    End Property
    Public Property Telephone2 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eTelephone2)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eTelephone2)).Value = value
        End Set
    End Property
    Public Property Fax As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eFax)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eFax)).Value = value
        End Set
    End Property
    Public Property DeliveryAddress1 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress1)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress1)).Value = value
        End Set
    End Property
    Public Property DeliveryAddress2 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress2)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress2)).Value = value
        End Set
    End Property
    Public Property DeliveryAddress3 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress3)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress3)).Value = value
        End Set
    End Property
    Public Property DeliveryAddress4 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress4)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress4)).Value = value
        End Set
    End Property
    Public Property DeliveryAddress5 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress5)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress5)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to DEL_NAME, following the DEL_ prefix used by the delivery address and telephone
    ''' fields.
    ''' </summary>
    Public Property DeliveryName As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryName)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryName)).Value = value
        End Set
    End Property
    Public Property DeliveryTelephone As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eDeliveryTelephone)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryTelephone)).Value = value
        End Set
    End Property
    Public Property Terms As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eTerms)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eTerms)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' Under Option Strict the field's Object value needs an explicit conversion. With CBool, a
    ''' numeric value converts to True when it is non-zero, e.g. 1 or -1 both give True.
    ''' </summary>
    Public Property TermsAgreedFlag As Boolean
        Get
            Return CBool(Record.Fields.Item(FieldName(enumFieldName.eTermsAgreedFlag)).Value)
        End Get
        Set(value As Boolean)
            Record.Fields.Item(FieldName(enumFieldName.eTermsAgreedFlag)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' Read back with CInt, so a fractional stored value is rounded (to the even neighbour on a .5
    ''' tie), and a value beyond the Integer range raises OverflowException.
    ''' </summary>
    Public Property DefaultNominalCode As Integer
        Get
            Return CInt(Record.Fields.Item(FieldName(enumFieldName.eDefaultNominalCode)).Value)
        End Get
        Set(value As Integer)
            Record.Fields.Item(FieldName(enumFieldName.eDefaultNominalCode)).Value = value
        End Set
    End Property
    Public Property WWW As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eWWW)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eWWW)).Value = value
        End Set
    End Property
    ''' <summary>
    ''' Raw MEMO_OFFSET field, independent of the Memo property. Nothing in this class updates it or
    ''' MemoSize when Memo is assigned.
    ''' </summary>
    Public Property MemoOffset As Integer
        Get
            Return CInt(Record.Fields.Item(FieldName(enumFieldName.eMemoOffset)).Value)
        End Get
        Set(value As Integer)
            Record.Fields.Item(FieldName(enumFieldName.eMemoOffset)).Value = value
        End Set
    End Property
    Public Property MemoSize As Integer
        Get
            Return CInt(Record.Fields.Item(FieldName(enumFieldName.eMemoSize)).Value)
        End Get
        Set(value As Integer)
            Record.Fields.Item(FieldName(enumFieldName.eMemoSize)).Value = value
        End Set
    End Property
    Public Property Analysis1 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAnalysis1)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAnalysis1)).Value = value
        End Set
    End Property
    Public Property Analysis2 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAnalysis2)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAnalysis2)).Value = value
        End Set
    End Property
    Public Property Analysis3 As String
        Get
            Return CStr(Record.Fields.Item(FieldName(enumFieldName.eAnalysis3)).Value)
        End Get
        Set(value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAnalysis3)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the two Sage objects, checks that both exist, and fills the shared field-name table
    ''' if it is still empty.
    ''' </summary>
    Public Sub New()
        ' The base constructor runs before Workspace.CreateObject is called below.
        MyBase.New()
        ' DirectCast passes a Nothing result through as Nothing, which the checks below catch. An
        ' object of some other type throws InvalidCastException here instead.
        _oRecord = DirectCast(Workspace.CreateObject("SalesRecord"), SageDataObject120.SalesRecord)
        _oData = DirectCast(Workspace.CreateObject("SalesData"), SageDataObject120.SalesData)

        ' The checks run only after both creations, so SalesData is still requested even when
        ' SalesRecord came back as Nothing. If either check throws, the field table is left
        ' untouched by this call.
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SalesRecord")
        If _oData Is Nothing Then Throw New Exception("Unable to create a Sage SalesData Record")

        ' Dictionary.Add throws on a duplicate key, so this guard stops later instances from
        ' refilling a table that an earlier constructor already completed.
        If _vFieldNames.Count = 0 Then
            ' Each enum member except ePriceListReference is read through a property of this
            ' class; that key's name is still registered here so FieldName can return it.
            _vFieldNames.Add(enumFieldName.eAccountRef, "ACCOUNT_REF")
            _vFieldNames.Add(enumFieldName.eContactName, "CONTACT_NAME")
            _vFieldNames.Add(enumFieldName.eAddress1, "ADDRESS_1")
            _vFieldNames.Add(enumFieldName.eAddress2, "ADDRESS_2")
            _vFieldNames.Add(enumFieldName.eAddress3, "ADDRESS_3")
            _vFieldNames.Add(enumFieldName.eAddress4, "ADDRESS_4")
            _vFieldNames.Add(enumFieldName.eAddress5, "ADDRESS_5")
            _vFieldNames.Add(enumFieldName.eCountry, "COUNTRY_CODE")
            _vFieldNames.Add(enumFieldName.eDeliveryAddress1, "DEL_ADDRESS_1")
            _vFieldNames.Add(enumFieldName.eDeliveryAddress2, "DEL_ADDRESS_2")
            _vFieldNames.Add(enumFieldName.eDeliveryAddress3, "DEL_ADDRESS_3")
            _vFieldNames.Add(enumFieldName.eDeliveryAddress4, "DEL_ADDRESS_4")
            _vFieldNames.Add(enumFieldName.eDeliveryAddress5, "DEL_ADDRESS_5")
            _vFieldNames.Add(enumFieldName.eDeliveryTelephone, "DEL_TELEPHONE")
            _vFieldNames.Add(enumFieldName.eName, "NAME")
            _vFieldNames.Add(enumFieldName.eDeliveryName, "DEL_NAME")
            _vFieldNames.Add(enumFieldName.eFax, "FAX")
            _vFieldNames.Add(enumFieldName.eTelephone, "TELEPHONE")
            _vFieldNames.Add(enumFieldName.eTelephone2, "TELEPHONE_2")
            _vFieldNames.Add(enumFieldName.ePriceListReference, "PRICE_LIST_REF")
            _vFieldNames.Add(enumFieldName.eTermsAgreedFlag, "TERMS_AGREED_FLAG")
            _vFieldNames.Add(enumFieldName.eTerms, "TERMS")
            _vFieldNames.Add(enumFieldName.eDefaultNominalCode, "DEF_NOM_CODE")
            _vFieldNames.Add(enumFieldName.eWWW, "WWW")
            _vFieldNames.Add(enumFieldName.eEmail, "E_MAIL")
            _vFieldNames.Add(enumFieldName.eMemoOffset, "MEMO_OFFSET")
            _vFieldNames.Add(enumFieldName.eMemoSize, "MEMO_SIZE")
            _vFieldNames.Add(enumFieldName.eAnalysis1, "ANALYSIS_1")
            _vFieldNames.Add(enumFieldName.eAnalysis2, "ANALYSIS_2")
            _vFieldNames.Add(enumFieldName.eAnalysis3, "ANALYSIS_3")
        End If

    End Sub
    ''' <summary>
    ''' Clears this class's two objects first, then forces a garbage collection so they can be
    ''' reclaimed, and only then runs the base class's Dispose.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        _oData = Nothing
        ' Runs while the base connection is still undisposed, so the released record and data
        ' objects can be collected before the base clean-up.
        System.GC.Collect()
        MyBase.Dispose()
    End Sub

End Class
