' Keeps one lazily created, shared ActApp whose ActApplication reference is set and read by
' callers; until a caller assigns it, the reference is Nothing.
Imports Act.UI
Imports Act.Framework

Public Class ActApp

	Private Shared _oActApp As ActApp
	Private _oActApplication As ActApplication

#Region " Shared Properties "
	Public Shared ReadOnly Property Instance() As ActApp
		Get
			If _oActApp Is Nothing Then
				_oActApp = New ActApp()
			End If

			Return _oActApp
		End Get		
	End Property
#End Region

#Region " Public Properties "
	Public Property ActApplication() As ActApplication
		Get
			Return _oActApplication
		End Get
		Set(ByVal Value As ActApplication)
			_oActApplication = Value
		End Set
	End Property
#End Region
End Class
