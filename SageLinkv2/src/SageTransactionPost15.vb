' Wraps a TransactionPost record, created from the inherited Workspace, as typed header properties
' plus a method that appends split lines. Each property turns its enum member into a header field
' name through a shared dictionary, then reads or writes that field's Value. The constructor fills
' the dictionary when it is empty, so it must run before any property is used. String setters cut
' values to fixed lengths before writing them. Dispose drops the record before the base class
' disposes.
Imports SageDataObject150

Public Class SageTransactionPost15
  Inherits SageConnection15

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

  Private _oRecord As TransactionPost
  ''' <summary>
  ''' Shared by all instances and filled only by a constructor that finds it empty, so every
  ''' instance maps the 15 enum members to the same header field names.
  ''' </summary>
  Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)
  ''' <summary>
  ''' Uses the dictionary indexer, which throws KeyNotFoundException for a value with no entry; the
  ''' constructor adds an entry for each of the 15 members.
  ''' </summary>
  Public Function FieldName(ByVal eFieldName As enumFieldName) As String
    Return _vFieldNames(eFieldName)
  End Function

  Public ReadOnly Property Record() As TransactionPost
    Get
      Return _oRecord
    End Get
  End Property
  Public Property AccountRef() As String
    Get
      ' The getter returns the field's Value and relies on implicit conversion to the property's
      ' type; each getter below follows this pattern.
      Return Record.Header(FieldName(enumFieldName.eAccountRef)).Value
    End Get
    Set(ByVal value As String)
      ' Cuts longer values to their first 8 characters, so "ABCDEFGHIJ" is stored as "ABCDEFGH";
      ' values of 8 characters or fewer pass through unchanged.
      If value.Length > 8 Then value = Left(value, 8)
      Record.Header(FieldName(enumFieldName.eAccountRef)).Value = value
    End Set
  End Property

  Public Property AmountPaid() As Double
    Get
      Return Record.Header(FieldName(enumFieldName.eAmountPaid)).Value
    End Get
    Set(ByVal value As Double)
      Record.Header(FieldName(enumFieldName.eAmountPaid)).Value = value
    End Set
  End Property

  Public Property BankCode() As String
    Get
      Return Record.Header(FieldName(enumFieldName.eBankCode)).Value
    End Get
    Set(ByVal value As String)
      If value.Length > 8 Then value = Left(value, 8)
      Record.Header(FieldName(enumFieldName.eBankCode)).Value = value
    End Set
  End Property

  Public Property BankFlag() As Byte
    Get
      Return Record.Header(FieldName(enumFieldName.eBankFlag)).Value
    End Get
    Set(ByVal value As Byte)
      Record.Header(FieldName(enumFieldName.eBankFlag)).Value = value
    End Set
  End Property

  Public Property TransDate() As Date
    Get
      ' TransDate reads and writes the "DATE" header field, not a field named after the property.
      Return Record.Header(FieldName(enumFieldName.eDate)).Value
    End Get
    Set(ByVal value As Date)
      Record.Header(FieldName(enumFieldName.eDate)).Value = value
    End Set
  End Property

  Public Property PostingDate() As Date
    Get
      ' PostingDate maps to "POSTED_DATE".
      Return Record.Header(FieldName(enumFieldName.ePostingDate)).Value
    End Get
    Set(ByVal value As Date)
      Record.Header(FieldName(enumFieldName.ePostingDate)).Value = value
    End Set
  End Property

  Public Property Details() As String
    Get
      Return Record.Header(FieldName(enumFieldName.eDetails)).Value
    End Get
    Set(ByVal value As String)
      ' Details keeps at most 60 characters; a 75-character text loses its last 15.
      If value.Length > 60 Then value = Left(value, 60)
      Record.Header(FieldName(enumFieldName.eDetails)).Value = value
    End Set
  End Property

  Public Property ElectronicTrans() As Integer
    Get
      Return Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value
    End Get
    Set(ByVal value As Integer)
      Record.Header(FieldName(enumFieldName.eElectronicTrans)).Value = value
    End Set
  End Property

  Public Property InvoiceRef() As String
    Get
      Return Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value
    End Get
    Set(ByVal value As String)
      If value.Length > 8 Then value = Left(value, 8)
      Record.Header(FieldName(enumFieldName.eInvoiceRef)).Value = value
    End Set
  End Property

  Public Property NetAmount() As Double
    Get
      Return Record.Header(FieldName(enumFieldName.eNetAmount)).Value
    End Get
    Set(ByVal value As Double)
      Record.Header(FieldName(enumFieldName.eNetAmount)).Value = value
    End Set
  End Property

  Public Property PaidFlag() As Byte
    Get
      Return Record.Header(FieldName(enumFieldName.ePaidFlag)).Value
    End Get
    Set(ByVal value As Byte)
      Record.Header(FieldName(enumFieldName.ePaidFlag)).Value = value
    End Set
  End Property

  Public Property ProtxRef() As Double
    Get
      Return Record.Header(FieldName(enumFieldName.eProtxRef)).Value
    End Get
    Set(ByVal value As Double)
      Record.Header(FieldName(enumFieldName.eProtxRef)).Value = value
    End Set
  End Property

  Public Property TaxAmount() As Double
    Get
      Return Record.Header(FieldName(enumFieldName.eTaxAmount)).Value
    End Get
    Set(ByVal value As Double)
      Record.Header(FieldName(enumFieldName.eTaxAmount)).Value = value
    End Set
  End Property

  Public Property TransType() As TransType
    Get
      Return Record.Header(FieldName(enumFieldName.eTransType)).Value
    End Get
    Set(ByVal value As TransType)
      Record.Header(FieldName(enumFieldName.eTransType)).Value = value
    End Set
  End Property

  Public Property UserName() As String
    Get
      Return Record.Header(FieldName(enumFieldName.eUserName)).Value
    End Get
    Set(ByVal value As String)
      ' UserName keeps at most 32 characters.
      If value.Length > 32 Then value = Left(value, 32)
      Record.Header(FieldName(enumFieldName.eUserName)).Value = value
    End Set
  End Property

  Public Function AddSplit(ByVal eType As TransType, ByVal decNet As Decimal, ByVal decTax As Decimal, ByVal dDate As Date, ByVal sReference As String, ByVal sNominalCode As String, ByVal sDetails As String, Optional ByVal sUsername As String = "") As Boolean
    Dim oSplit As SplitData

    ' Each call appends a new split to the record's Items and fills it, so calling twice with the
    ' same arguments adds two identical splits.
    oSplit = Record.Items.Add
    oSplit.Fields("TYPE").Value = eType
    ' The tax code is fixed whatever decTax holds; decTax is written separately as the tax amount.
    oSplit.Fields("TAX_CODE").Value = 9   'tax free
    oSplit.Fields("NOMINAL_CODE").Value = sNominalCode
    oSplit.Fields("NET_AMOUNT").Value = Decimal.ToDouble(decNet)
    oSplit.Fields("TAX_AMOUNT").Value = Decimal.ToDouble(decTax)
    oSplit.Fields("DATE").Value = dDate
    oSplit.Fields("INTERNAL_REF").Value = sReference
    oSplit.Fields("DETAILS").Value = sDetails
    oSplit.Fields("USER_NAME").Value = sUsername

    ' No path returns False; a failure in any field assignment leaves the method as an exception.
    Return True
  End Function

  Sub New()
    ' Workspace comes from SageConnection15, and the base constructor runs before this line.
    _oRecord = Workspace.CreateObject("TransactionPost")
    ' Stops construction at once if the Workspace cannot supply the record, so Record is never
    ' Nothing after New.
    If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage TransactionPost object")
    ' Only the first instance that finds the dictionary empty fills it; later instances skip this,
    ' and Add would throw on duplicate keys.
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

  Overloads Sub Dispose()
    ' Clears the record and forces a collection before the base Dispose runs; afterwards Record is
    ' Nothing and every property throws.
    _oRecord = Nothing
    GC.Collect()
    MyBase.Dispose()
  End Sub

End Class
