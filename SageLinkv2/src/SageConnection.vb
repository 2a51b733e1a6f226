''' <summary>
''' The company data that every versioned connection opens: set DataPath, UserName and Password
''' once, before the first wrapper is created.
''' </summary>
Public MustInherit Class SageConnection
    Private Shared _sDataPath As String
    Private Shared _sUserName As String
    Private Shared _sPassword As String

    Public Shared Property DataPath() As String
        Get
            Return _sDataPath
        End Get
        Set(ByVal Value As String)
            _sDataPath = Value
        End Set
    End Property

    Public Shared Property UserName() As String
        Get
            Return _sUserName
        End Get
        Set(ByVal Value As String)
            _sUserName = Value
        End Set
    End Property

    Public Shared Property Password() As String
        Get
            Return _sPassword
        End Get
        Set(ByVal Value As String)
            _sPassword = Value
        End Set
    End Property
End Class

''' <summary>
''' Base of every version 12 wrapper: each instance opens its own workspace on the version 12 engine
''' and connects it to the company data that SageConnection names.
''' </summary>
Public Class SageConnection12
    Inherits SageConnection
    Implements IDisposable

    Private _oEngine As SageDataObject120.SDOEngine
    Private _oWorkspace As SageDataObject120.WorkSpace

    Public ReadOnly Property Workspace() As SageDataObject120.WorkSpace
        Get
            Return _oWorkspace
        End Get
    End Property

    Public Sub New()
        _oEngine = CreateObject("SageDataObject120.SDOEngine")
        _oWorkspace = _oEngine.Workspaces.Add("SageLinkv2")

        If Not _oWorkspace.Connect(DataPath, UserName, Password, "SageLinkv2") Then
            Throw New Exception("Unable to connect to the Sage data at " & DataPath)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _oWorkspace IsNot Nothing Then _oWorkspace.Disconnect()
        _oWorkspace = Nothing
        _oEngine = Nothing
    End Sub
End Class

''' <summary>
''' Base of every version 13 wrapper: each instance opens its own workspace on the version 13 engine
''' and connects it to the company data that SageConnection names.
''' </summary>
Public Class SageConnection13
    Inherits SageConnection
    Implements IDisposable

    Private _oEngine As SageDataObject130.SDOEngine
    Private _oWorkspace As SageDataObject130.WorkSpace

    Public ReadOnly Property Workspace() As SageDataObject130.WorkSpace
        Get
            Return _oWorkspace
        End Get
    End Property

    Public Sub New()
        _oEngine = CreateObject("SageDataObject130.SDOEngine")
        _oWorkspace = _oEngine.Workspaces.Add("SageLinkv2")

        If Not _oWorkspace.Connect(DataPath, UserName, Password, "SageLinkv2") Then
            Throw New Exception("Unable to connect to the Sage data at " & DataPath)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _oWorkspace IsNot Nothing Then _oWorkspace.Disconnect()
        _oWorkspace = Nothing
        _oEngine = Nothing
    End Sub
End Class

''' <summary>
''' Base of every version 14 wrapper: each instance opens its own workspace on the version 14 engine
''' and connects it to the company data that SageConnection names.
''' </summary>
Public Class SageConnection14
    Inherits SageConnection
    Implements IDisposable

    Private _oEngine As SageDataObject140.SDOEngine
    Private _oWorkspace As SageDataObject140.WorkSpace

    Public ReadOnly Property Workspace() As SageDataObject140.WorkSpace
        Get
            Return _oWorkspace
        End Get
    End Property

    Public Sub New()
        _oEngine = CreateObject("SageDataObject140.SDOEngine")
        _oWorkspace = _oEngine.Workspaces.Add("SageLinkv2")

        If Not _oWorkspace.Connect(DataPath, UserName, Password, "SageLinkv2") Then
            Throw New Exception("Unable to connect to the Sage data at " & DataPath)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _oWorkspace IsNot Nothing Then _oWorkspace.Disconnect()
        _oWorkspace = Nothing
        _oEngine = Nothing
    End Sub
End Class

''' <summary>
''' Base of every version 15 wrapper: each instance opens its own workspace on the version 15 engine
''' and connects it to the company data that SageConnection names.
''' </summary>
Public Class SageConnection15
    Inherits SageConnection
    Implements IDisposable

    Private _oEngine As SageDataObject150.SDOEngine
    Private _oWorkspace As SageDataObject150.WorkSpace

    Public ReadOnly Property Workspace() As SageDataObject150.WorkSpace
        Get
            Return _oWorkspace
        End Get
    End Property

    Public Sub New()
        _oEngine = CreateObject("SageDataObject150.SDOEngine")
        _oWorkspace = _oEngine.Workspaces.Add("SageLinkv2")

        If Not _oWorkspace.Connect(DataPath, UserName, Password, "SageLinkv2") Then
            Throw New Exception("Unable to connect to the Sage data at " & DataPath)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _oWorkspace IsNot Nothing Then _oWorkspace.Disconnect()
        _oWorkspace = Nothing
        _oEngine = Nothing
    End Sub
End Class
