' Manages one ACT! framework session. Callers set UserName, Password and PadFile, then call
' Connect, which creates the framework on demand, logs on and looks up the user with that name. A
' failed logon shows a message box and returns False instead of throwing. Disconnect logs off and
' disposes the framework. Dispose disconnects only once. Instance offers a shared lazily created
' object, but New stays public.
Imports Act.Framework
Imports Act.Framework.Users

Public Class ActConnection
	Implements IDisposable

	Private _sUserName As String
	Private _sPassword As String
	Private _sPadFile As String
	Private _oFramework As ActFramework
	Private _oCurrentUser As User
	Private _bDisposed As Boolean
	Private Shared _oInstance As ActConnection = Nothing

#Region " Public Properties "
	Public Property UserName() As String
		Get
			Return _sUserName
		End Get
		Set(ByVal Value As String)
			_sUserName = Value
		End Set
	End Property

	Public Property Password() As String
		Get
			Return _sPassword
		End Get
		Set(ByVal Value As String)
			_sPassword = Value
		End Set
	End Property

	Public Property PadFile() As String
		Get
			Return _sPadFile
		End Get
		Set(ByVal Value As String)
			_sPadFile = Value
		End Set
	End Property

	Public ReadOnly Property Framework() As ActFramework
		Get
			Return _oFramework
		End Get
	End Property

	Public ReadOnly Property CurrentUser() As User
		Get
			Return _oCurrentUser
		End Get
	End Property

	Public ReadOnly Property IsConnected() As Boolean
		Get
			' Counts as connected only when a framework exists and reports a logged-on session, so
			' a framework kept after a failed logon reads as not connected.
			Return Not (_oFramework Is Nothing) AndAlso _oFramework.IsLoggedOn
		End Get
	End Property
#End Region			

#Region " Constructors "
	''' <summary>
	''' Credentials and the pad path start as empty strings rather than Nothing.
	''' </summary>
	Public Sub New()			
		Me.UserName = String.Empty
		Me.Password = String.Empty
		Me.PadFile = String.Empty
	End Sub

	Public Shared ReadOnly Property Instance() As ActConnection
		Get
			If _oInstance Is Nothing Then
				_oInstance = New ActConnection()
			End If

			Return _oInstance
		End Get		
	End Property
#End Region

#Region " Public Methods "
	Public Function Connect() As Boolean
		' Once a call succeeds, later calls return at once without logging on again.
		If IsConnected Then
			Return True
		End If
		
		' A framework left over from a failed attempt is reused; only Disconnect clears it.
		If _oFramework Is Nothing Then
			_oFramework = New ActFramework()
		End If

		If _oFramework Is Nothing Then
			Throw New Exception("Unable to instanciate the ActFramework class")
		End If

		Try
			_oFramework.LogOn(Me.PadFile, Me.UserName, Me.Password)
		Catch e As UnauthorizedAccessException
			MsgBox("The ACT! Username And/Or Password are incorrect for this user", MsgBoxStyle.Exclamation)
			Return False
		Catch e As Exception
			MsgBox(e.Message, MsgBoxStyle.Exclamation)
			Return False
		End Try

		' A missing user throws here, unlike logon failures, which only return False.
		_oCurrentUser = _oFramework.Users.GetUser(Me.UserName)

		If _oCurrentUser Is Nothing Then
			Throw New Exception("Unable to locate the login user account")
		End If

		Return True
	End Function

	Public Sub Disconnect()
		' Does nothing when there is no framework, so a second call has no effect.
		If _oFramework IsNot Nothing Then
			If _oFramework.IsLoggedOn Then
				_oFramework.LogOff()
			End If

			_oFramework.Dispose()
			_oFramework = Nothing
		End If
	End Sub

#Region " IDisposable "
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	Private Overloads Sub Dispose(ByVal bDisposing As Boolean)
		' The flag makes repeated Dispose calls disconnect only once; bDisposing is not consulted.
		If _bDisposed = False Then
			Me.Disconnect()

			_bDisposed = True
		End If
	End Sub
#End Region
#End Region
End Class
