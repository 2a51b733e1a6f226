''' <summary>
''' Wraps one transaction-post record created from the inherited workspace, exposing its header
''' fields as typed properties and letting callers append split lines through AddSplit. Every
''' property goes through FieldName, which turns an enumFieldName member into a header field name
''' using a shared dictionary that the constructor fills once. String setters shorten their value to
''' a fixed length before writing. The order of use is to construct, then set header properties and
''' add splits, then call Dispose, which drops the record before the base class disposes.
''' </summary>
Public Class SageTransactionPost13
    Inherits SageConnection13
    ''' <summary>
    ''' Created in the constructor and set to Nothing by Dispose, so properties and AddSplit throw
    ''' if used after Dispose.
    ''' </summary>
    Private _oRecord As SageDataObject130.TransactionPost
    ''' <summary>
    ''' Shared by all instances and filled only by the first constructor that gets a record, so
    ''' later instances reuse the same map.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)
    Enum enumFieldName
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
    ''' <summary>
    ''' Dictionary.Item throws KeyNotFoundException for a member with no entry, so each new enum
    ''' member needs a matching Add in the constructor.
    ''' </summary>
    Public Function FieldName(eFieldName As enumFieldName) As String
        Return _vFieldNames.Item(eFieldName)
    End Function
    Public ReadOnly Property Record As SageDataObject130.TransactionPost
        Get
            Return Me._oRecord
        End Get
    End Property
    Public Property AccountRef As String
        Get
            ' Reads the header field through the shared map; every getter below follows this same
            ' path with its own enum member.
            Return Me.Record.Header(FieldName(enumFieldName.eAccountRef)).Value
        End Get
        Set(Value As String)
            ' Cuts the value to its first 8 characters, so "ABCDEFGHIJ" is stored as "ABCDEFGH".
            ' Passing Nothing throws from Value.Length before any write. Every string setter in
            ' this class works the same way.
            If Value.Length > 8 Then Value = Left(Value, 8)
            Me.Record.Header(FieldName(enumFieldName.eAccountRef)).Value = Value
        End Set
    End Property
    Public Property AmountPaid As Double
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eAmountPaid)).Value
        End Get
        Set(Value As Double)
            Me.Record.Header(FieldName(enumFieldName.eAmountPaid)).Value = Value
        End Set
    End Property
    Public Property BankCode As String
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eBankCode)).Value
        End Get
        Set(Value As String)
            If Value.Length > 8 Then Value = Left(Value, 8)
            Me.Record.Header(FieldName(enumFieldName.eBankCode)).Value = Value
        End Set
    End Property
    Public Property BankFlag As Byte
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eBankFlag)).Value
        End Get
        Set(Value As Byte)
            Me.Record.Header(FieldName(enumFieldName.eBankFlag)).Value = Value
        End Set
    End Property
    Public Property TransDate As Date
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eDate)).Value
        End Get
        Set(Value As Date)
            Me.Record.Header(FieldName(enumFieldName.eDate)).Value = Value
        End Set
    End Property
    Public Property PostingDate As Date
        Get
            Return Me.Record.Header(FieldName(enumFieldName.ePostingDate)).Value
        End Get
        Set(Value As Date)
            Me.Record.Header(FieldName(enumFieldName.ePostingDate)).Value = Value
        End Set
    End Property
    Public Property Details As String
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eDetails)).Value
        End Get
        Set(Value As String)
            ' Details has a longer limit of 60 characters.
            If Value.Length > 60 Then Value = Left(Value, 60)
            Me.Record.Header(FieldName(enumFieldName.eDetails)).Value = Value
        End Set
    End Property
    Public Property ElectronicTrans As Integer
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value
        End Get
        Set(Value As Integer)
            Me.Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value = Value
        End Set
    End Property
    Public Property InvoiceRef As String
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value
        End Get
        Set(Value As String)
            If Value.Length > 8 Then Value = Left(Value, 8)
            Me.Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value = Value
        End Set
    End Property
    Public Property NetAmount As Double
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eNetAmount)).Value
        End Get
        Set(Value As Double)
            Me.Record.Header(FieldName(enumFieldName.eNetAmount)).Value = Value
        End Set
    End Property
    Public Property PaidFlag As Byte
        Get
            Return Me.Record.Header(FieldName(enumFieldName.ePaidFlag)).Value
        End Get
        Set(Value As Byte)
            Me.Record.Header(FieldName(enumFieldName.ePaidFlag)).Value = Value
        End Set
    End Property
    Public Property ProtxRef As Double
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eProtxRef)).Value
        End Get
        Set(Value As Double)
            Me.Record.Header(FieldName(enumFieldName.eProtxRef)).Value = Value
        End Set
    End Property
    Public Property TaxAmount As Double
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eTaxAmount)).Value
        End Get
        Set(Value As Double)
            Me.Record.Header(FieldName(enumFieldName.eTaxAmount)).Value = Value
        End Set
    End Property
    Public Property TransType As SageDataObject130.TransType
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eTransType)).Value
        End Get
        Set(Value As SageDataObject130.TransType)
            Me.Record.Header(FieldName(enumFieldName.eTransType)).Value = Value
        End Set
    End Property
    Public Property UserName As String
        Get
            Return Me.Record.Header(FieldName(enumFieldName.eUserName)).Value
        End Get
        Set(Value As String)
            ' UserName is cut to 32 characters.
            If Value.Length > 32 Then Value = Left(Value, 32)
            Me.Record.Header(FieldName(enumFieldName.eUserName)).Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Appends one split line to Record.Items and fills its fields from the arguments. It returns
    ''' True on every path, so any failure while setting a field comes back as an exception, not as
    ''' False.
    ''' </summary>
    Public Function AddSplit(eType As SageDataObject130.TransType, decNet As Decimal, decTax As Decimal, dDate As Date, sReference As String, sNominalCode As String, sDetails As String, Optional sUsername As String = "") As Boolean
        Dim oSplitData As SageDataObject130.SplitData = Me.Record.Items.Add
        oSplitData.Fields("TYPE").Value = eType
        ' Every split gets the same fixed tax code, whatever eType or the amounts are.
        oSplitData.Fields("TAX_CODE").Value = 9
        oSplitData.Fields("NOMINAL_CODE").Value = sNominalCode
        ' Decimal amounts are stored as Double, so 12.50D is written as 12.5.
        oSplitData.Fields("NET_AMOUNT").Value = Decimal.ToDouble(decNet)
        oSplitData.Fields("TAX_AMOUNT").Value = Decimal.ToDouble(decTax)
        oSplitData.Fields("DATE").Value = dDate
        oSplitData.Fields("INTERNAL_REF").Value = sReference
        oSplitData.Fields("DETAILS").Value = sDetails
        ' If no username is given, the default empty string is written.
        oSplitData.Fields("USER_NAME").Value = sUsername
        Return True
    End Function
    ''' <summary>
    ''' MyBase.New runs first, because CreateObject needs the inherited Workspace.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _oRecord = MyBase.Workspace.CreateObject("TransactionPost")
        ' The constructor throws before touching the shared map, so a failed construction leaves
        ' the map as it was.
        If _oRecord Is Nothing Then
            Throw New Exception("Unable to create a Sage TransactionPost object")
        End If
        ' The Count check keeps later constructors from adding the same keys again. Repeating Add
        ' with existing keys would throw ArgumentException.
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
    ''' Overloads hides the base Dispose with this version. It releases the record reference first
    ''' and then calls the base Dispose.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        ' Runs a full collection while the record is no longer referenced here, before the base
        ' class disposes.
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
