' Wraps one Sage SetupData object from the inherited Workspace and exposes its sales tax code and
' sales nominal fields as typed properties. Each property resolves its field through a shared
' enum-to-name map that the first constructor call fills. Dispose clears the reference and then
' calls the base connection's Dispose.
Imports SageDataObject120
Imports System.Runtime.InteropServices.Marshal

Public Class SageSetupData12
    Inherits SageConnection12

    Private _oRecord As SetupData
    Private Shared _vFieldNames As New Dictionary(Of enumFieldName, String)

    Public Enum enumFieldName
        eSalesTaxCode = 0
        eSalesNominalCode = 1
    End Enum

    ''' <summary>
    ''' Throws KeyNotFoundException for a member with no map entry; the constructor adds both
    ''' members.
    ''' </summary>
    Public Function FieldName(ByVal eFieldName As enumFieldName) As String
        Return _vFieldNames(eFieldName)
    End Function

    Public ReadOnly Property Record() As SetupData
        Get
            Return _oRecord
        End Get
    End Property


    Public Property SalesTaxCode() As Short
        Get
            ' The untyped Value is converted to Short on return; unconvertible or out-of-range
            ' content fails here.
            Return Record.Fields.Item(FieldName(enumFieldName.eSalesTaxCode)).Value
        End Get
        Set(ByVal value As Short)
            Record.Fields.Item(FieldName(enumFieldName.eSalesTaxCode)).Value = value
        End Set
    End Property

    Public Property SalesNominalCode() As String
        Get
            Return Record.Fields.Item(FieldName(enumFieldName.eSalesNominalCode)).Value
        End Get
        Set(ByVal value As String)
            Record.Fields.Item(FieldName(enumFieldName.eSalesNominalCode)).Value = value
        End Set
    End Property


    Public Sub New()
        _oRecord = DirectCast(Workspace.CreateObject("SetupData"), SetupData)
        If _oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SetupData record")

        If _vFieldNames.Count = 0 Then
            _vFieldNames.Add(enumFieldName.eSalesTaxCode, "SALES_TAXCODE")
            _vFieldNames.Add(enumFieldName.eSalesNominalCode, "SALES_NOMINAL")
        End If
    End Sub

    ''' <summary>
    ''' Clears the record, forces a collection, then calls the base Dispose; properties used
    ''' afterwards throw NullReferenceException.
    ''' </summary>
    Public Overloads Sub Dispose()
        _oRecord = Nothing

        GC.Collect()
        MyBase.Dispose()
    End Sub
End Class
