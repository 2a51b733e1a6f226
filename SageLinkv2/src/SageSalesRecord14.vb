''' <summary>
''' Wraps a pair of Sage data-object COM records, a SalesRecord and a SalesData, so that callers
''' read and write sales-account fields through typed properties instead of string field names. Each
''' property turns an enum member into a Sage field name through a shared dictionary, then reads or
''' writes that entry in the record's Fields collection. Setters for AccountRef, Address1, Address5,
''' CountryCode and Name also copy the value into the SalesData object, while every other setter
''' touches only the SalesRecord. The constructor must succeed before any property is used, because
''' it creates both objects from the inherited Workspace and fills the name table on first
''' construction. Dispose drops both objects before the base connection is disposed.
''' </summary>
Public Class SageSalesRecord14
    Inherits SageLinkv2.SageConnection14
    ''' <summary>
    ''' The SalesRecord created in the constructor; every property getter reads from it, and every
    ''' setter writes to it.
    ''' </summary>
    Private _oRecord As SageDataObject140.SalesRecord
    ''' <summary>
    ''' The SalesData object created beside the record; only the five mirrored setters write to it,
    ''' and no getter reads from it.
    ''' </summary>
    Private _oData As SageDataObject140.SalesData

    ''' <summary>
    ''' Shared by all instances and filled once, by whichever constructor runs first while it is
    ''' empty; later instances reuse the same mapping.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    ''' <summary>
    ''' Looks up the Sage field name for an enum member; a member with no entry in the dictionary
    ''' makes Item throw KeyNotFoundException rather than return an empty name.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function

    Public ReadOnly Property Record() As SageDataObject140.SalesRecord
        Get
            Return _oRecord
        End Get
    End Property

    Public ReadOnly Property Data() As SageDataObject140.SalesData
        Get
            Return _oData
        End Get
    End Property

    ''' <summary>
    ''' Keys for the field-name dictionary; the integer values only identify members, and the Sage
    ''' text each one stands for is set by the Add calls in the constructor.
    ''' </summary>
    Public Enum enumFieldName As Integer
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
    ''' Goes straight to the record's own Memo member rather than through the Fields collection, so
    ''' it needs no entry in the name table.
    ''' </summary>
    Public Property Memo() As String
        Get
            Return _oRecord.Memo
        End Get
        Set(value As String)
            _oRecord.Memo = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the ACCOUNT_REF field on the record, and the setter writes the same value
    ''' to the SalesData object, keeping both objects on one account reference.
    ''' </summary>
    Public Property AccountRef() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAccountRef)).Value
        End Get
        Set(ByVal value As String)
            ' Cuts longer references down to their first eight characters, so "ABCDEFGHIJ" (10
            ' chars) is stored as "ABCDEFGH"; a Nothing value fails on the Length check before
            ' anything is written.
            If value.Length > 8 Then
                value = Left(value, 8)
            End If

            _oRecord.Fields(FieldName(enumFieldName.eAccountRef)).Value = value
            _oData.Fields(FieldName(enumFieldName.eAccountRef)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Changes to this field reach only the SalesRecord; the SalesData object keeps whatever
    ''' contact name it already had.
    ''' </summary>
    Public Property ContactName() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eContactName)).Value

        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eContactName)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' One of the mirrored fields: the setter writes the record first, then the SalesData object,
    ''' so an exception from the second write leaves the record already changed.
    ''' </summary>
    Public Property Address1() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress1)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress1)).Value = value
            _oData.Fields(FieldName(enumFieldName.eAddress1)).Value = value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress2)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress2)).Value = value
        End Set
    End Property

    Public Property Address3() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress3)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress3)).Value = value
        End Set
    End Property

    Public Property Address4() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress4)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress4)).Value = value
        End Set
    End Property

    Public Property Address5() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAddress5)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAddress5)).Value = value
            _oData.Fields(FieldName(enumFieldName.eAddress5)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the COUNTRY_CODE field even though the enum member is named eCountry; the setter
    ''' mirrors the value into the SalesData object.
    ''' </summary>
    Public Property CountryCode() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eCountry)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eCountry)).Value = value
            _oData.Fields(FieldName(enumFieldName.eCountry)).Value = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eName)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eName)).Value = value
            _oData.Fields(FieldName(enumFieldName.eName)).Value = value
        End Set
    End Property


    Public Property Email() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eEmail)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eEmail)).Value = value
        End Set
    End Property

    Public Property Telephone() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTelephone)).Value

        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eTelephone)).Value = value

        End Set
    End Property

    Public Property Telephone2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTelephone2)).Value

        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eTelephone2)).Value = value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eFax)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eFax)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress1() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress1)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress1)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress2)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress2)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress3() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress3)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress3)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress4() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress4)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress4)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress5() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress5)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryAddress5)).Value = value
        End Set
    End Property

    Public Property DeliveryName() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryName)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryName)).Value = value
        End Set
    End Property

    Public Property DeliveryTelephone() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDeliveryTelephone)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eDeliveryTelephone)).Value = value
        End Set
    End Property


    Public Property Terms() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTerms)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eTerms)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' The field value is converted to Boolean on return and on assignment, so the stored form must
    ''' be something Visual Basic can convert, such as a number or "True".
    ''' </summary>
    Public Property TermsAgreedFlag() As Boolean
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eTermsAgreedFlag)).Value
        End Get
        Set(ByVal value As Boolean)
            _oRecord.Fields(FieldName(enumFieldName.eTermsAgreedFlag)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written as an Integer through implicit conversion of the field value; a non-numeric
    ''' stored value would fail the conversion in the getter.
    ''' </summary>
    Public Property DefaultNominalCode() As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eDefaultNominalCode)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eDefaultNominalCode)).Value = value
        End Set
    End Property

    Public Property WWW() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eWWW)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eWWW)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' MemoOffset and MemoSize expose the raw MEMO_OFFSET and MEMO_SIZE fields as integers; nothing
    ''' here links them to the Memo property.
    ''' </summary>
    Public Property MemoOffset() As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eMemoOffset)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eMemoOffset)).Value = value
        End Set
    End Property

    Public Property MemoSize() As Integer
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eMemoSize)).Value
        End Get
        Set(ByVal value As Integer)
            _oRecord.Fields(FieldName(enumFieldName.eMemoSize)).Value = value
        End Set
    End Property

    Public Property Analysis1() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAnalysis1)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAnalysis1)).Value = value
        End Set
    End Property

    Public Property Analysis2() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAnalysis2)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAnalysis2)).Value = value
        End Set
    End Property

    Public Property Analysis3() As String
        Get
            Return _oRecord.Fields(FieldName(enumFieldName.eAnalysis3)).Value
        End Get
        Set(ByVal value As String)
            _oRecord.Fields(FieldName(enumFieldName.eAnalysis3)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Sets up the base connection first, because the Workspace used to create both Sage objects
    ''' comes from it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Each object is created by its string class name from the workspace; the results are
        ' checked just below rather than trusted.
        _oRecord = Workspace.CreateObject("SalesRecord")
        _oData = Workspace.CreateObject("SalesData")

        ' Either object missing stops construction with an exception, so a finished instance
        ' always holds both objects and the properties can dereference them without checks.
        If _oRecord Is Nothing Then
            Throw New Exception("Unable to create a Sage SalesRecord")
        End If
        If _oData Is Nothing Then
            Throw New Exception("Unable to create a Sage SalesData Record")
        End If

        ' Runs only while the shared table is empty, so the first successful constructor fills it
        ' and later ones skip it; Add would throw on a duplicate key if this ran twice on a full
        ' table.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eAccountRef, "ACCOUNT_REF")
            _vFieldNames.Add(enumFieldName.eContactName, "CONTACT_NAME")
            _vFieldNames.Add(enumFieldName.eAddress1, "ADDRESS_1")
            _vFieldNames.Add(enumFieldName.eAddress2, "ADDRESS_2")
            _vFieldNames.Add(enumFieldName.eAddress3, "ADDRESS_3")
            _vFieldNames.Add(enumFieldName.eAddress4, "ADDRESS_4")
            _vFieldNames.Add(enumFieldName.eAddress5, "ADDRESS_5")
            _vFieldNames.Add(enumFieldName.eCountry, "COUNTRY_CODE")

            ' The delivery-address keys map to DEL_-prefixed names, so DeliveryAddress1 reads
            ' DEL_ADDRESS_1 while Address1 reads ADDRESS_1.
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
    ''' Drops this wrapper's references to both Sage objects before handing over to the base class,
    ''' so the properties cannot be used after this call.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        _oData = Nothing

        ' Forces a collection after the references are cleared, so the now-unreferenced COM
        ' wrappers can be finalised before the base connection is disposed.
        GC.Collect()
        MyBase.Dispose()
    End Sub


End Class
