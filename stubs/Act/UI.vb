' Stand-in for the CRM program's UI (Act.UI), which hands its application to the library: it holds
' the current contact, and showing a contact makes it the current one.
Imports Act.Framework.Contacts

Namespace Act.UI

    Public Class ActApplicationState
        Public Property CurrentContact As Contact
    End Class

    Public Class UIContactManager
        Private ReadOnly _oState As ActApplicationState

        Friend Sub New(ByVal oState As ActApplicationState)
            _oState = oState
        End Sub

        Public Sub ShowContact(ByVal oContact As Contact)
            _oState.CurrentContact = oContact
        End Sub
    End Class

    Public Class ActApplication
        Public ReadOnly Property ApplicationState As New ActApplicationState
        Public ReadOnly Property UIContactManager As UIContactManager

        Public Sub New()
            _UIContactManager = New UIContactManager(ApplicationState)
        End Sub
    End Class
End Namespace
