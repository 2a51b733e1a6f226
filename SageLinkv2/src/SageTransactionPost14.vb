' Wraps one TransactionPost object, created through the inherited connection's Workspace, and
' exposes its header fields as typed properties. Each property turns an enumFieldName member into
' a header field name through a shared dictionary that the constructor fills, then reads or writes
' that field's Value. String setters trim input to a fixed length before storing it. Callers
' construct the object, set header properties, add split lines with AddSplit, and finally call
' Dispose, which drops the record before the base connection is disposed.
Imports SageDataObject140
Public Class SageTransactionPost14
    Inherits SageConnection14

    'create a reference to the sage object 
    Private _oRecord As TransactionPost

    'only need one copy of field names
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)
    ''' <summary>
    ''' Each member needs a matching entry added in New; a member without one makes FieldName, and
    ''' so its property, throw KeyNotFoundException.
    ''' </summary>
    Public Enum enumFieldName
        eAccountRef
        eAmountPaid
        eBankCode
        eBankFlag
        eDate
        ePostingDate
        eDetails
        eElectronicTrans
        eInvoiceRef
        eNetAmount
        ePaidFlag
        eProtxRef
        eTaxAmount
        eTransType
        eUserName
    End Enum
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        ' The dictionary indexer throws KeyNotFoundException for an unmapped member rather than
        ' returning Nothing.
        Return _vFieldNames(eFieldName)
    End Function

    '****************************
    'Define the interface to the rest of the world

    Public ReadOnly Property Record() As TransactionPost
        Get
            ' Callers can use this to reach fields or methods of the underlying object that no
            ' property here wraps.
            Return _oRecord
        End Get
    End Property
    Public Property AccountRef() As String
        Get
            ' The field's Value is converted to the property's type on return, so a stored value
            ' that cannot convert raises an exception here.
            Return _
         Record.Header(FieldName(enumFieldName.eAccountRef)).Value
        End Get
        Set(ByVal value As String)
            ' References longer than 8 characters are cut, so "ABCDEFGHIJ" is stored as
            ' "ABCDEFGH"; a Nothing value throws a NullReferenceException at .Length.
            If value.Length > 8 Then
                value = Left$(value, 8)
            End If
            _
         Record.Header(FieldName(enumFieldName.eAccountRef)).Value = value
        End Set
    End Property

    Public Property AmountPaid() As Double
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eAmountPaid)).Value
        End Get
        Set(ByVal value As Double)
            _
         Record.Header(FieldName(enumFieldName.eAmountPaid)).Value = value
        End Set
    End Property

    Public Property BankCode() As String
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eBankCode)).Value
        End Get
        Set(ByVal value As String)
            ' The same 8-character limit as AccountRef applies.
            If value.Length > 8 Then
                value = Left$(value, 8)
            End If
            _
         Record.Header(FieldName(enumFieldName.eBankCode)).Value = value
        End Set
    End Property

    Public Property BankFlag() As Byte
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eBankFlag)).Value
        End Get
        Set(ByVal value As Byte)
            _
         Record.Header(FieldName(enumFieldName.eBankFlag)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' This property is named TransDate but writes the header field "DATE".
    ''' </summary>
    Public Property TransDate() As Date
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eDate)).Value
        End Get
        Set(ByVal value As Date)
            _
         Record.Header(FieldName(enumFieldName.eDate)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' This field is stored under the header name "POSTED_DATE", not "POSTING_DATE".
    ''' </summary>
    Public Property PostingDate() As Date
        Get
            Return _
         Record.Header(FieldName(enumFieldName.ePostingDate)).Value
        End Get
        Set(ByVal value As Date)
            _
         Record.Header(FieldName(enumFieldName.ePostingDate)).Value = value
        End Set
    End Property

    Public Property Details() As String
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eDetails)).Value
        End Get
        Set(ByVal value As String)
            ' Details keep at most 60 characters, so a 75-character text loses its last 15.
            If value.Length > 60 Then
                value = Left$(value, 60)
            End If
            _
         Record.Header(FieldName(enumFieldName.eDetails)).Value = value
        End Set
    End Property

    Public Property ElectronicTrans() As Integer
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value
        End Get
        Set(ByVal value As Integer)
            _
         Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value = _
         value
        End Set
    End Property

    Public Property InvoiceRef() As String
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value
        End Get
        Set(ByVal value As String)
            ' Invoice references are trimmed to 8 characters, as account and bank codes are.
            If value.Length > 8 Then
                value = Left$(value, 8)
            End If
            _
         Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value = value
        End Set
    End Property

    Public Property NetAmount() As Double
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eNetAmount)).Value
        End Get
        Set(ByVal value As Double)
            _
         Record.Header(FieldName(enumFieldName.eNetAmount)).Value = value
        End Set
    End Property

    Public Property PaidFlag() As Byte
        Get
            Return _
         Record.Header(FieldName(enumFieldName.ePaidFlag)).Value
        End Get
        Set(ByVal value As Byte)
            _
         Record.Header(FieldName(enumFieldName.ePaidFlag)).Value = value
        End Set
    End Property

    Public Property ProtxRef() As Double
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eProtxRef)).Value
        End Get
        Set(ByVal value As Double)
            _
         Record.Header(FieldName(enumFieldName.eProtxRef)).Value = value
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eTaxAmount)).Value
        End Get
        Set(ByVal value As Double)
            _
         Record.Header(FieldName(enumFieldName.eTaxAmount)).Value = value
        End Set
    End Property

    Public Property TransType() As TransType
        Get
            ' The stored Value converts to the library's TransType enum on return.
            Return _
         Record.Header(FieldName(enumFieldName.eTransType)).Value
        End Get
        Set(ByVal value As TransType)
            _
         Record.Header(FieldName(enumFieldName.eTransType)).Value = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _
         Record.Header(FieldName(enumFieldName.eUserName)).Value
        End Get
        Set(ByVal value As String)
            ' User names keep at most 32 characters.
            If value.Length > 32 Then
                value = Left$(value, 32)
            End If
            _
         Record.Header(FieldName(enumFieldName.eUserName)).Value = value
        End Set
    End Property

    ''' <summary>
    ''' Each call appends one split line to Record.Items, so calling it n times gives n splits. The
    ''' field names are literal strings rather than dictionary lookups. None of the string arguments
    ''' are truncated, and the result is always True, so any failure shows up as an exception.
    ''' </summary>
    Public Function AddSplit( _
    ByVal eType As TransType, _
    ByVal decNet As Decimal, _
    ByVal decTax As Decimal, _
    ByVal dDate As Date, _
    ByVal sReference As String, _
    ByVal sNominalCode As String, _
    ByVal sDetails As String, _
    Optional ByVal sUsername As String = "") As Boolean
        Dim oSplit As SplitData
        oSplit = _
         Record.Items.Add
        With oSplit
            .Fields.Item("TYPE").Value = eType
            ' Every split gets the same fixed tax code of 9, whatever eType or decTax is passed.
            .Fields.Item("TAX_CODE").Value = 9
            .Fields.Item("NOMINAL_CODE").Value = sNominalCode
            ' The Decimal amounts become Double here, so a value such as 0.1D is stored as the
            ' nearest binary double.
            .Fields.Item("NET_AMOUNT").Value = CDbl(decNet)
            .Fields.Item("TAX_AMOUNT").Value = CDbl(decTax)
            .Fields.Item("DATE").Value = dDate
            .Fields.Item("INTERNAL_REF").Value = sReference
            .Fields.Item("DETAILS").Value = sDetails
            ' When the caller omits it, the split's user name is the empty default.
            .Fields.Item("USER_NAME").Value = sUsername
        End With
        Return True

    End Function
    'you must chain up to the sageconnection class new
    Public Sub New()
        ' The base constructor runs before Workspace.CreateObject is called below.
        MyBase.New()
        'initialise the defaults here
        _oRecord = Workspace.CreateObject("TransactionPost")
        ' A failed creation is turned into an exception, so no instance exists without a record
        ' object.
        If _oRecord Is Nothing Then
            Throw New Exception("Unable to create a Sage TransactionPost object")
        End If


        ' The dictionary is Shared, so only the first instance fills it; without the Count check,
        ' later instances would throw ArgumentException when adding duplicate keys.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eAccountRef, "ACCOUNT_REF")
            _vFieldNames.Add(enumFieldName.eAmountPaid, "AMOUNT_PAID")
            _vFieldNames.Add(enumFieldName.eBankCode, "BANK_CODE")
            _vFieldNames.Add(enumFieldName.eBankFlag, "BANK_FLAG")
            _vFieldNames.Add(enumFieldName.eDate, "DATE")
            _vFieldNames.Add(enumFieldName.ePostingDate, "POSTED_DATE")
            _vFieldNames.Add(enumFieldName.eDetails, "DETAILS")
            _vFieldNames.Add(enumFieldName.eElectronicTrans, "ELEC_TRANS")
            _vFieldNames.Add(enumFieldName.eInvoiceRef, "INV_REF")
            _vFieldNames.Add(enumFieldName.eNetAmount, "NET_AMOUNT")
            _vFieldNames.Add(enumFieldName.ePaidFlag, "PAID_FLAG")
            _vFieldNames.Add(enumFieldName.eProtxRef, "PROTX_REFN")
            _vFieldNames.Add(enumFieldName.eTaxAmount, "TAX_AMOUNT")
            _vFieldNames.Add(enumFieldName.eTransType, "TYPE")
            _vFieldNames.Add(enumFieldName.eUserName, "USER_NAME")
        End If

    End Sub
    ''' <summary>
    ''' Overloads gives a separate Dispose, so a call through a SageConnection14-typed reference
    ''' runs only the base version and leaves _oRecord set.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        ' Clearing the field and forcing a collection lets the runtime reclaim the record object
        ' before the base class disposes its connection.
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
