Imports Act.UI

''' <summary>
''' Does the CRM host's part and walks through the library: log on, list the contacts, add one,
''' find it, make it current and log off. Usage: SageActExample padFile user password
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        ActApp.Instance.ActApplication = New ActApplication()

        Dim oConnection As ActConnection = ActConnection.Instance
        oConnection.PadFile = args(0)
        oConnection.UserName = args(1)
        oConnection.Password = args(2)
        If Not oConnection.Connect() Then Return

        Dim oContacts As New ActContacts()
        oContacts.GetList()
        Console.WriteLine("{0} contacts:", oContacts.Count)
        For i As Integer = 0 To oContacts.Count - 1
            oContacts.Index = i
            Console.WriteLine("  {0} ({1})", oContacts.FullName, oContacts.BusinessPostcode)
        Next

        oContacts.AddContact()
        oContacts.FirstName = "Carol"
        oContacts.LastName = "Cooper"
        oContacts.FullName = "Carol Cooper"
        oContacts.BusinessPostcode = "BS1 5TR"
        oContacts.User(1) = "Added by the example"
        oContacts.UpdateContact()
        Console.WriteLine("Added {0}", oContacts.ContactID)

        If oContacts.FindContact("Cooper", "BS1 5TR") Then
            oContacts.SetCurrentContact(oContacts.ContactID)
            oContacts.GetCurrentContact()
            Console.WriteLine("Current contact: {0}, {1}", oContacts.FullName, oContacts.User(1))
        End If

        oConnection.Disconnect()
    End Sub
End Module
