''' <summary>
''' Wraps one invoice of the version 12 objects: its Header, and the lines that SageIPItemRecord12 adds to it.
''' </summary>
Public Class SageIPPost12
    Inherits SageConnection12
    Private _oRecord As SageDataObject120.InvoicePost

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject120.InvoicePost
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("InvoicePost")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage InvoicePost object")
    End Sub

    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class
