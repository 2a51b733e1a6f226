' Wraps a Sage SalesRecord and a SalesData object, both obtained from the inherited Workspace,
' behind typed properties for an account's fields. Each property turns its enum member into a
' field-name string through a shared map, then reads or writes that field's Value on the record.
' Every getter reads from the record alone, while the AccountRef, Address1, Address5, CountryCode
' and Name setters also copy the value into the data object. The constructor creates both objects
' and fills the shared map, so it has run before any property can be used. Dispose drops both
' references and then hands over to the base connection's Dispose.
Imports SageDataObject150

Public Class SageSalesRecord15
    Inherits SageConnection15

    Private _oRecord As SalesRecord
    Private _oData As SalesData
    ''' <summary>
    ''' Shared by all instances: filled once by the first constructor call and read by FieldName
    ''' afterwards, with one field-name string for each of the 30 enum members.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    ''' <summary>
    ''' Fields are looked up by name string, so these numbers serve only as dictionary keys; a new
    ''' member also needs an Add in the constructor, or FieldName throws for it.
    ''' </summary>
    Public Enum enumFieldName
        eAccountRef = 0
        eContactName = 1
        eAddress1 = 2
        eAddress2 = 3
        eAddress3 = 4
        eAddress4 = 5
        eAddress5 = 6
        eCountry = 7
        eName = 8
        eEmail = 9
        eTelephone = 10
        eTelephone2 = 11
        eFax = 12

        eDeliveryAddress1 = 13
        eDeliveryAddress2 = 14
        eDeliveryAddress3 = 15
        eDeliveryAddress4 = 16
        eDeliveryAddress5 = 17
        eDeliveryName = 18
        eDeliveryTelephone = 19

        ePriceListReference = 20
        eTerms = 21
        eTermsAgreedFlag = 22
        eDefaultNominalCode = 23
        eWWW = 24

        eMemoOffset = 25
        eMemoSize = 26
        eAnalysis1 = 27
        eAnalysis2 = 28
        eAnalysis3 = 29
    End Enum

    ''' <summary>
    ''' The dictionary indexer raises KeyNotFoundException for a member with no entry rather than
    ''' returning Nothing; since this is an instance method, a constructor has already filled the
    ''' map by the time it runs.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function

    Public ReadOnly Property Record() As SalesRecord
        Get
            Return _oRecord
        End Get
    End Property

    Public ReadOnly Property Data() As SalesData
        Get
            Return _oData
        End Get
    End Property

    ''' <summary>
    ''' Goes straight to the record's Memo member without the field map; MemoOffset and MemoSize
    ''' further down are separate mapped fields.
    ''' </summary>
    Public Property Memo() As String
        Get
            Return _oRecord.Memo
        End Get
        Set(ByVal value As String)
            _oRecord.Memo = value
        End Set
    End Property

    Public Property AccountRef() As String
        Get
            ' Reads only from Record, even though the setter below writes to both objects.
            Return Record.Fields.Item(FieldName(enumFieldName.eAccountRef)).Value
        End Get
        Set(ByVal value As String)
            ' Truncates to at most eight characters before storing, so "ABCDEFGHIJ" (10
            ' characters) is stored as "ABCDEFGH" while eight or fewer pass unchanged; a Nothing
            ' value throws here because Length is read.
            If value.Length > 8 Then
                value = Left(value, 8)
            End If

            ' The same truncated value goes to both the record and the data object, so the two
            ' hold the same account reference.
            Record.Fields.Item(FieldName(enumFieldName.eAccountRef)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eAccountRef)).Value = value
        End Set
    End Property

    Public Property ContactName() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eContactName)).Value
        End Get
        Set(ByVal value As String)
            ' ContactName is written to the record only; nothing is copied into Data.
            Record.Fields.Item(FieldName(enumFieldName.eContactName)).Value = value
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAddress1)).Value
        End Get
        Set(ByVal value As String)
            ' Mirrored into Data like AccountRef but with no length limit; Address2 to Address4
            ' write the record only.
            Record.Fields.Item(FieldName(enumFieldName.eAddress1)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eAddress1)).Value = value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAddress2)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress2)).Value = value
        End Set
    End Property

    Public Property Address3() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAddress3)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress3)).Value = value
        End Set
    End Property

    Public Property Address4() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAddress4)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress4)).Value = value
        End Set
    End Property

    Public Property Address5() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAddress5)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAddress5)).Value = value
            ' Address5 is mirrored into Data, unlike the three address lines before it.
            Data.Fields.Item(FieldName(enumFieldName.eAddress5)).Value = value
        End Set
    End Property

    Public Property CountryCode() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eCountry)).Value
        End Get
        Set(ByVal value As String)
            ' This property reads and writes the eCountry member, which maps to COUNTRY_CODE, and
            ' is mirrored into Data as well.
            Record.Fields.Item(FieldName(enumFieldName.eCountry)).Value = value
            Data.Fields.Item(FieldName(enumFieldName.eCountry)).Value = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eName)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eName)).Value = value
            ' Name is copied into Data, whereas DeliveryName below writes to the record only.
            Data.Fields.Item(FieldName(enumFieldName.eName)).Value = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eEmail)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eEmail)).Value = value
        End Set
    End Property


    Public Property Telephone() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eTelephone)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eTelephone)).Value = value
        End Set
    End Property


    Public Property Telephone2() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eTelephone2)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eTelephone2)).Value = value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eFax)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eFax)).Value = value
        End Set
    End Property


    ''' <summary>
    ''' None of the delivery fields is copied into Data; each setter writes to the record alone.
    ''' </summary>
    Public Property DeliveryAddress1() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress1)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress1)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress2() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress2)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress2)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress3() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress3)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress3)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress4() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress4)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress4)).Value = value
        End Set
    End Property

    Public Property DeliveryAddress5() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress5)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryAddress5)).Value = value
        End Set
    End Property

    Public Property DeliveryName() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryName)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryName)).Value = value
        End Set
    End Property

    Public Property DeliveryTelephone() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eDeliveryTelephone)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eDeliveryTelephone)).Value = value
        End Set
    End Property

    Public Property Terms() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eTerms)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eTerms)).Value = value
        End Set
    End Property

    Public Property TermsAgreedFlag() As Boolean
        Get
            ' The untyped Value is converted to Boolean on return, so field content that cannot
            ' convert raises InvalidCastException here.
            Return Record.Fields.Item(FieldName(enumFieldName.eTermsAgreedFlag)).Value
        End Get
        Set(ByVal value As Boolean)
            Record.Fields.Item(FieldName(enumFieldName.eTermsAgreedFlag)).Value = value
        End Set
    End Property


    Public Property DefaultNominalCode() As Integer
        Get
            ' The same implicit conversion, here to Integer; non-numeric or out-of-range content
            ' fails at this return.
            Return Record.Fields.Item(FieldName(enumFieldName.eDefaultNominalCode)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(FieldName(enumFieldName.eDefaultNominalCode)).Value = value
        End Set
    End Property


    Public Property WWW() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eWWW)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eWWW)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of Memo; no method in this class works out the offset or size from the
    ''' Memo text.
    ''' </summary>
    Public Property MemoOffset() As Integer
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eMemoOffset)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(FieldName(enumFieldName.eMemoOffset)).Value = value
        End Set
    End Property

    Public Property MemoSize() As Integer
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eMemoSize)).Value
        End Get
        Set(ByVal value As Integer)
            Record.Fields.Item(FieldName(enumFieldName.eMemoSize)).Value = value
        End Set
    End Property

    Public Property Analysis1() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAnalysis1)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAnalysis1)).Value = value
        End Set
    End Property

    Public Property Analysis2() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAnalysis2)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAnalysis2)).Value = value
        End Set
    End Property

    Public Property Analysis3() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eAnalysis3)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eAnalysis3)).Value = value
        End Set
    End Property

    Public Sub New()
        ' Workspace comes from SageConnection15; both objects are requested before either is
        ' checked, so the SalesData request still runs when the SalesRecord request has already
        ' failed.
        _oRecord = DirectCast(Workspace.CreateObject("SalesRecord"), SalesRecord)
        _oData = DirectCast(Workspace.CreateObject("SalesData"), SalesData)
        ' DirectCast passes Nothing through unchanged, so these checks turn a failed creation into
        ' an exception before any property can use the objects.
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SalesRecord")
        If _oData Is Nothing Then Throw New Exception("Unable to create a Sage SalesData Record")

        ' Only the first instance fills the shared map; later constructors find 30 entries and
        ' skip this block, and because Add throws ArgumentException on a duplicate key, each
        ' member must appear here exactly once.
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
    ''' Overloads adds this Dispose alongside the base one: it clears both references, forces a
    ''' garbage collection, then calls the base Dispose; any property used afterwards throws
    ''' NullReferenceException because Record and Data are Nothing.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        _oData = Nothing

        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
