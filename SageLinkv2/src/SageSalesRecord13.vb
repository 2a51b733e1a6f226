' Wraps a sales record object and a sales data object, both created from the inherited Workspace,
' and exposes their fields as typed properties. Most properties turn an enum value into a field
' name string through a shared dictionary, then read or write that entry in the record's Fields
' collection. Getters read only the record, while a handful of setters also copy the value into
' the data object so the two stay in step for those fields. The constructor must finish before any
' property is used, since it creates both objects and fills the shared map. Dispose drops both
' references and then hands off to the base class.
Imports System.Collections

Public Class SageSalesRecord13
    Inherits SageConnection13

    ''' <summary>
    ''' Every getter reads from this record and every setter writes to it, so this is the
    ''' authoritative copy of each field.
    ''' </summary>
    Private _oRecord As SageDataObject130.SalesRecord
    ''' <summary>
    ''' No getter in this class reads this data object; the setters for AccountRef, Address1,
    ''' Address5, CountryCode and Name write into it, and callers can reach it through Data.
    ''' </summary>
    Private _oData As SageDataObject130.SalesData

    ''' <summary>
    ''' Shared by all instances and filled by the first constructor call only, so every instance
    ''' resolves a given enum value to the same field name string.
    ''' </summary>
    Private Shared _vFieldNames As Generic.Dictionary(Of enumFieldName, String) = New Generic.Dictionary(Of enumFieldName, String)

    Public Sub New()
        MyBase.New()

        ' Workspace comes from the base class, so MyBase.New must have run first; both objects are
        ' created before either is checked.
        _oRecord = Workspace.CreateObject("SalesRecord")
        _oData = Workspace.CreateObject("SalesData")

        ' Throwing here means a caller never gets an instance unless both the record and the data
        ' object exist, so the properties can use them without null checks.
        If _oRecord Is Nothing Then
            Throw New System.Exception("Unable to create a Sage SalesRecord")
        End If
        If _oData Is Nothing Then
            Throw New System.Exception("Unable to create a Sage SalesData Record")
        End If


        ' An empty map means this is the first instance, so only that one fills it. Dictionary.Add
        ' throws ArgumentException on a repeated key, so each enum value may be added only once.
        If _vFieldNames.Count = 0 Then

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
    ''' These members serve only as dictionary keys, so their order and numeric values have no
    ''' effect. A new member also needs an entry in the constructor, or FieldName will throw for it.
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
    ''' Item throws KeyNotFoundException for any value with no entry, such as an integer cast to the
    ''' enum outside its defined members.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return (_vFieldNames.Item(eFieldName))
    End Function

    ''' <summary>
    ''' Gives callers the raw record, so they can reach fields that have no property here.
    ''' </summary>
    Public ReadOnly Property Record() As SageDataObject130.SalesRecord
        Get
            Return _oRecord
        End Get
    End Property
    Public ReadOnly Property Data() As SageDataObject130.SalesData
        Get
            Return _oData
        End Get
    End Property

  
    ''' <summary>
    ''' Goes straight to the record's own Memo member rather than through the field map, unlike the
    ''' other properties.
    ''' </summary>
    Public Property Memo() As String
        Get
            Return _oRecord.Memo
        End Get
        Set(ByVal Value As String)
            _oRecord.Memo = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the record only; after a set, the record and the data object hold the same, possibly
    ''' truncated, value.
    ''' </summary>
    Public Property AccountRef() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAccountRef)).Value
        End Get
        Set(ByVal Value As String)
            ' Cuts the reference to at most 8 characters, so "ABCDEFGHIJ" is stored as "ABCDEFGH"
            ' and shorter values pass through unchanged. A Nothing value throws
            ' NullReferenceException at Value.Length before anything is written.
            If Value.Length > 8 Then Value = Microsoft.VisualBasic.Left(Value, 8)

            _oRecord.Fields(FieldName(enumFieldName.eAccountRef)).Value = Value
            ' Written to both objects so the data object carries the same account reference as the
            ' record.
            _oData.Fields(FieldName(enumFieldName.eAccountRef)).Value = Value
        End Set
    End Property
    Public Property ContactName() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eContactName)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eContactName)).Value = Value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress1)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress1)).Value = Value
            ' Address1 is copied into the data object, but Address2 to Address4 are written to the
            ' record only.
            _oData.Fields(FieldName(enumFieldName.eAddress1)).Value = Value
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress2)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress2)).Value = Value
        End Set
    End Property
    Public Property Address3() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress3)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress3)).Value = Value
        End Set
    End Property
    Public Property Address4() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress4)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress4)).Value = Value
        End Set
    End Property
    Public Property Address5() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress5)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress5)).Value = Value
            ' Address5 is the only other address line mirrored into the data object.
            _oData.Fields(FieldName(enumFieldName.eAddress5)).Value = Value
        End Set
    End Property
    Public Property CountryCode() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eCountry)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eCountry)).Value = Value
            ' The country code is mirrored into the data object like the name and account
            ' reference.
            _oData.Fields(FieldName(enumFieldName.eCountry)).Value = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eName)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eName)).Value = Value
            ' The name is mirrored into the data object; the contact and delivery names are
            ' written to the record only.
            _oData.Fields(FieldName(enumFieldName.eName)).Value = Value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eEmail)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eEmail)).Value = Value
        End Set
    End Property
    Public Property Telephone() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTelephone)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eTelephone)).Value = Value
        End Set
    End Property
    Public Property Telephone2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTelephone2)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eTelephone2)).Value = Value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eFax)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eFax)).Value = Value
        End Set
    End Property
    Public Property DeliveryAddress1() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress1)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress1)).Value = Value
        End Set
    End Property
    Public Property DeliveryAddress2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress2)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress2)).Value = Value
        End Set
    End Property
    Public Property DeliveryAddress3() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress3)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress3)).Value = Value
        End Set
    End Property
    Public Property DeliveryAddress4() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress4)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress4)).Value = Value
        End Set
    End Property
    Public Property DeliveryAddress5() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress5)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress5)).Value = Value
        End Set
    End Property
    Public Property DeliveryName() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryName)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryName)).Value = Value
        End Set
    End Property
    Public Property DeliveryTelephone() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryTelephone)).Value
        End Get
        Set(ByVal Value As String)
            ' Every delivery field, this one included, goes to the record alone, so the data
            ' object never receives any delivery details.
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryTelephone)).Value = Value
        End Set
    End Property
    Public Property Terms() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTerms)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eTerms)).Value = Value
        End Set
    End Property
    Public Property TermsAgreedFlag() As Boolean
        Get
            ' The field value is converted to Boolean implicitly on return, so a stored value that
            ' cannot convert raises InvalidCastException here instead of at the caller.
            Return _oRecord.Fields(FieldName(enumFieldName.eTermsAgreedFlag)).Value
        End Get
        Set(ByVal Value As Boolean)
            _oRecord.Fields(FieldName(enumFieldName.eTermsAgreedFlag)).Value = Value
        End Set
    End Property
    Public Property DefaultNominalCode() As Integer
        Get
            ' Implicitly converted to Integer on return, with the same InvalidCastException risk
            ' if the stored value does not fit.
            Return _oRecord.Fields(FieldName(enumFieldName.eDefaultNominalCode)).Value
        End Get
        Set(ByVal Value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eDefaultNominalCode)).Value = Value
        End Set
    End Property
    Public Property WWW() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eWWW)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eWWW)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the raw memo offset field, separate from the Memo property that reads the memo text
    ''' itself.
    ''' </summary>
    Public Property MemoOffset() As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eMemoOffset)).Value
        End Get
        Set(ByVal Value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eMemoOffset)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Raw memo size field, read and written independently of Memo; nothing here keeps the two
    ''' consistent.
    ''' </summary>
    Public Property MemoSize() As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eMemoSize)).Value
        End Get
        Set(ByVal Value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eMemoSize)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' The three analysis fields are written only to the record and follow the same map lookup as
    ''' the other properties.
    ''' </summary>
    Public Property Analysis1() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAnalysis1)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAnalysis1)).Value = Value
        End Set
    End Property
    Public Property Analysis2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAnalysis2)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAnalysis2)).Value = Value
        End Set
    End Property
    Public Property Analysis3() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAnalysis3)).Value
        End Get
        Set(ByVal Value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAnalysis3)).Value = Value
        End Set
    End Property
    

    ''' <summary>
    ''' After this runs, both fields are Nothing, so any property access on this instance throws
    ''' NullReferenceException.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        _oData = Nothing

        ' Forces a collection once the references are dropped, so the now-unreferenced record and
        ' data objects can be reclaimed before the base class disposes the workspace they came
        ' from.
        GC.Collect()

        ' Base disposal comes last, after this class has let go of the objects created from its
        ' Workspace.
        MyBase.Dispose()
    End Sub
End Class
