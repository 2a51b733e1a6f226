''' <summary>
''' Wraps one invoice record; its Link gives the items that SageInvoiceItem.Link takes.
''' </summary>
Public Class SageInvoiceRecord
    Inherits SageConnection14
    Private _oRecord As SageDataObject140.InvoiceRecord

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject140.InvoiceRecord
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("InvoiceRecord")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage InvoiceRecord object")
    End Sub

    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class
