' Wraps a transaction-post record created from the inherited workspace, exposing its header fields
' as typed properties and letting callers append split lines. Each property turns an enum member
' into a header field name through a shared dictionary, which the constructor fills once for all
' instances. String setters cut values to a fixed maximum length before storing them. Typical use
' is to construct, set the header properties, call AddSplit once per line, then call Dispose,
' which drops the record before the base class cleans up.
Imports System.Collections.Generic
Public Class SageTransactionPost12
    Inherits SageConnection12
    ''' <summary>
    ''' Created in the constructor; every property and AddSplit reach it through Record.
    ''' </summary>
    Private _oRecord As SageDataObject120.TransactionPost
    ''' <summary>
    ''' Shared by all instances and filled by the first constructor call; the Count check there
    ''' stops later instances from adding the same keys again, which Dictionary.Add would reject
    ''' with an exception.
    ''' </summary>
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    ''' <summary>
    ''' An enum value with no entry, such as an integer cast outside the enum's range, throws
    ''' KeyNotFoundException here.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function

    ''' <summary>
    ''' Shadows hides any Record member of the base class, so code that holds this object as a
    ''' SageConnection12 does not reach this property.
    ''' </summary>
    Public Shadows ReadOnly Property Record() As SageDataObject120.TransactionPost
        Get
            Return _oRecord
        End Get
    End Property


    Public Property AccountRef() As String
        Get
            ' The header value is converted implicitly to the property type on return, so a stored
            ' value that cannot convert raises an error at read time, not at write time.
            Return Record.Header(FieldName(enumFieldName.eAccountRef)).Value
        End Get
        Set(ByVal vNewVal As String)
            ' Keeps the first 8 characters, so "SUPPLIER01" is stored as "SUPPLIER"; a Nothing
            ' value throws here because Length is read first.
            If vNewVal.Length > 8 Then
                vNewVal = Left(vNewVal, 8)
            End If

            Record.Header(FieldName(enumFieldName.eAccountRef)).Value = vNewVal
        End Set
    End Property
    Public Property AmountPaid() As Double
        Get
            Return Record.Header(FieldName(enumFieldName.eAmountPaid)).Value
        End Get
        Set(ByVal vNewVal As Double)
            Record.Header(FieldName(enumFieldName.eAmountPaid)).Value = vNewVal
        End Set
    End Property
    Public Property BankCode() As String
        Get
            Return Record.Header(FieldName(enumFieldName.eBankCode)).Value
        End Get
        Set(ByVal vNewVal As String)
            ' Bank codes follow the same 8-character limit as account references.
            If vNewVal.Length > 8 Then
                vNewVal = Left(vNewVal, 8)
            End If

            Record.Header(FieldName(enumFieldName.eBankCode)).Value = vNewVal
        End Set
    End Property
    Public Property BankFlag() As Byte
        Get
            Return Record.Header(FieldName(enumFieldName.eBankFlag)).Value
        End Get
        Set(ByVal vNewVal As Byte)
            Record.Header(FieldName(enumFieldName.eBankFlag)).Value = vNewVal
        End Set
    End Property
    Public Property TransDate() As Date
        Get
            Return Record.Header(FieldName(enumFieldName.eDate)).Value
        End Get
        Set(ByVal vNewVal As Date)
            Record.Header(FieldName(enumFieldName.eDate)).Value = vNewVal
        End Set
    End Property
    Public Property PostingDate() As Date
        Get
            Return Record.Header(FieldName(enumFieldName.ePostingDate)).Value
        End Get
        Set(ByVal vNewVal As Date)
            Record.Header(FieldName(enumFieldName.ePostingDate)).Value = vNewVal
        End Set
    End Property
    Public Property Details() As String
        Get
            Return Record.Header(FieldName(enumFieldName.eDetails)).Value
        End Get
        Set(ByVal vNewVal As String)
            ' Details may hold up to 60 characters; a 75-character description keeps only its
            ' first 60.
            If vNewVal.Length > 60 Then
                vNewVal = Left(vNewVal, 60)
            End If

            Record.Header(FieldName(enumFieldName.eDetails)).Value = vNewVal
        End Set
    End Property
    Public Property ElectronicTrans() As Integer
        Get
            Return Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value
        End Get
        Set(ByVal vNewVal As Integer)
            Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value = vNewVal
        End Set
    End Property
    Public Property InvoiceRef() As String
        Get
            Return Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value
        End Get
        Set(ByVal vNewVal As String)
            ' Same 8-character limit as AccountRef and BankCode.
            If vNewVal.Length > 8 Then
                vNewVal = Left(vNewVal, 8)
            End If
            Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value = vNewVal
        End Set
    End Property
    Public Property NetAmount() As Double
        Get
            Return Record.Header(FieldName(enumFieldName.eNetAmount)).Value
        End Get
        Set(ByVal vNewVal As Double)
            Record.Header(FieldName(enumFieldName.eNetAmount)).Value = vNewVal
        End Set
    End Property
    Public Property PaidFlag() As Byte
        Get
            Return Record.Header(FieldName(enumFieldName.ePaidFlag)).Value
        End Get
        Set(ByVal vNewVal As Byte)
            Record.Header(FieldName(enumFieldName.ePaidFlag)).Value = vNewVal
        End Set
    End Property
    Public Property ProtxRef() As Double
        Get
            Return Record.Header(FieldName(enumFieldName.eProtxRef)).Value
        End Get
        Set(ByVal vNewVal As Double)
            Record.Header(FieldName(enumFieldName.eProtxRef)).Value = vNewVal
        End Set
    End Property
    Public Property TaxAmount() As Double
        Get
            Return Record.Header(FieldName(enumFieldName.eTaxAmount)).Value
        End Get
        Set(ByVal vNewVal As Double)
            Record.Header(FieldName(enumFieldName.eTaxAmount)).Value = vNewVal
        End Set
    End Property
    Public Property TransType() As SageDataObject120.TransType
        Get
            Return Record.Header(FieldName(enumFieldName.eTransType)).Value
        End Get
        Set(ByVal vNewVal As SageDataObject120.TransType)
            Record.Header(FieldName(enumFieldName.eTransType)).Value = vNewVal
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return Record.Header(FieldName(enumFieldName.eUserName)).Value
        End Get
        Set(ByVal vNewVal As String)
            ' User names are cut at 32 characters, the longest limit after Details.
            If vNewVal.Length > 32 Then
                vNewVal = Left(vNewVal, 32)
            End If
            Record.Header(FieldName(enumFieldName.eUserName)).Value = vNewVal
        End Set
    End Property

    ''' <summary>
    ''' Each member needs an entry in the map filled by New, or its property throws on first use.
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

    'just a shortcut
    Public Function AddSplit(ByVal eType As SageDataObject120.TransType, _
                             ByVal decNet As Decimal, _
                             ByVal decTax As Decimal, _
                             ByVal dDate As Date, _
                             ByVal sReference As String, _
                             ByVal sNominalCode As String, _
                             ByVal sDetails As String, _
                             Optional ByVal sUsername As String = "") As Boolean

        ' The new item comes from Record.Items.Add, and the fields are set on it by name. Amounts
        ' are converted from Decimal with CDbl. Unlike the header setters, no length limit is
        ' applied to the reference, nominal code or details.
        Dim oSplit As SageDataObject120.SplitData
        oSplit = Record.Items.Add
        With oSplit
            .Fields("TYPE").Value = eType
            ' Every split added through this method gets tax code 9, whatever tax amount is
            ' passed.
            .Fields("TAX_CODE").Value = 9
            .Fields("NOMINAL_CODE").Value = sNominalCode
            .Fields("NET_AMOUNT").Value = CDbl(decNet)
            .Fields("TAX_AMOUNT").Value = CDbl(decTax)
            .Fields("DATE").Value = dDate
            .Fields("INTERNAL_REF").Value = sReference
            .Fields("DETAILS").Value = sDetails
            ' Stores an empty string when the caller omits the username.
            .Fields("USER_NAME").Value = sUsername
        End With
        ' Returns True on every path, so any failure reaches the caller only as an exception.
        Return True
    End Function

    Public Sub New()
        ' Workspace comes from the base class. If creation fails, the exception is thrown before
        ' the shared field map is touched.
        _oRecord = Workspace.CreateObject("TransactionPost")
        If _oRecord Is Nothing Then
            Throw New Exception("Unable to create a Sage TransactionPost object")
        End If

        ' Only the first successful construction fills the map; FieldName depends on at least one
        ' instance having been built.
        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eAccountRef, "ACCOUNT_REF")
            _vFieldNames.Add(enumFieldName.eAmountPaid, "AMOUNT_PAID")
            _vFieldNames.Add(enumFieldName.eBankCode, "BANK_CODE")
            _vFieldNames.Add(enumFieldName.eBankFlag, "BANK_FLAG")
            _vFieldNames.Add(enumFieldName.eDate, "DATE")
            ' Field strings do not always mirror enum names: ePostingDate maps to POSTED_DATE, and
            ' eProtxRef maps to PROTX_REFN.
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
    ''' Overloads adds this Dispose alongside the base version. It clears the record reference
    ''' before calling the base Dispose, so any property or AddSplit call afterwards fails with a
    ''' null reference.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing
        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
