''' <summary>
''' Wraps one sales order of the version 12 objects: its Header, and the lines that SageSOPItemRecord12 adds to it.
''' </summary>
Public Class SageSOPPost12
    Inherits SageConnection12
    Private _oRecord As SageDataObject120.SopPost

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject120.SopPost
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("SopPost")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SopPost object")
    End Sub

    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class

''' <summary>
''' Wraps one sales order of the version 13 objects: its Header, and the lines that SageSOPItemRecord13 adds to it.
''' </summary>
Public Class SageSOPPost13
    Inherits SageConnection13
    Private _oRecord As SageDataObject130.SopPost

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject130.SopPost
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("SopPost")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SopPost object")
    End Sub

    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class

''' <summary>
''' Wraps one sales order of the version 14 objects: its Header, and the lines that SageSOPItemRecord14 adds to it.
''' </summary>
Public Class SageSOPPost14
    Inherits SageConnection14
    Private _oRecord As SageDataObject140.SopPost

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject140.SopPost
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("SopPost")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SopPost object")
    End Sub

    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class

''' <summary>
''' Wraps one sales order of the version 15 objects: its Header, and the lines that SageSOPItemRecord15 adds to it.
''' </summary>
Public Class SageSOPPost15
    Inherits SageConnection15
    Private _oRecord As SageDataObject150.SopPost

#Region " Links to database "
    Public ReadOnly Property Record() As SageDataObject150.SopPost
        Get
            Return Me._oRecord
        End Get
    End Property
#End Region

    Public Sub New()
        Me._oRecord = Me.Workspace.CreateObject("SopPost")

        If Me._oRecord Is Nothing Then Throw New Exception("Unable to create a Sage SopPost object")
    End Sub

    Public Sub Dispose()
        Me._oRecord = Nothing
        GC.Collect()

        MyBase.Dispose()
    End Sub
End Class
