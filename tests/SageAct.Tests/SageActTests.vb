Imports System.IO
Imports System.Windows.Forms
Imports Act.UI

''' <summary>Each test logs on to a fresh copy of the example's sample database.</summary>
Public Class SageActTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own temporary folder, named with a new GUID, so no two tests ever
    ''' open the same copy of the sample files.
    ''' </summary>
    Private ReadOnly _sFolder As String = Path.Combine(Path.GetTempPath(), "sageact-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The connection comes from ActConnection.Instance rather than being created here, so the
    ''' constructor sets its pad file and credentials again for each test and Dispose disconnects
    ''' it.
    ''' </summary>
    Private ReadOnly _oConnection As ActConnection = ActConnection.Instance

    Public Sub New()
        Directory.CreateDirectory(_sFolder)
        ' Both sample files are copied from the test's working directory, and File.Copy throws if
        ' either one is missing, so the test fails in setup rather than at log-on.
        File.Copy("Sample.pad", Path.Combine(_sFolder, "Sample.pad"))
        File.Copy("Sample.db", Path.Combine(_sFolder, "Sample.db"))
        ' A new ActApplication for each test gives it a fresh ApplicationState, which the
        ' current-contact test reads and changes.
        ActApp.Instance.ActApplication = New ActApplication()
        _oConnection.PadFile = Path.Combine(_sFolder, "Sample.pad")
        _oConnection.UserName = "Chris"
        _oConnection.Password = "secret"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The connection is closed first, and then the folder holding the copied files is deleted
        ' recursively.
        _oConnection.Disconnect()
        Directory.Delete(_sFolder, True)
    End Sub

    ''' <summary>Runs the call, closing any message box it shows; gives how many were closed.</summary>
    Private Shared Function ClosingMessageBoxes(ByVal oCall As Action) As Integer
        ' nClosed is captured by the Tick lambda, so the count includes every form closed while
        ' oCall runs.
        Dim nClosed As Integer = 0
        ' A Windows Forms Timer ticks through the message loop, and a modal message box runs its
        ' own loop, so the ticks still fire while oCall is blocked on the box.
        Dim oTimer As New Timer With {.Interval = 200}
        AddHandler oTimer.Tick, Sub()
                                    ' OpenForms is copied to a list first because closing a form
                                    ' changes that collection during the loop; a tick that finds
                                    ' no forms adds nothing to the count.
                                    For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        oForm.Close()
                                        nClosed += 1
                                    Next
                                End Sub
        oTimer.Start()
        Try
            oCall()
        Finally
            ' Disposing in Finally stops the timer even if oCall throws, so no later tick closes
            ' another test's forms.
            oTimer.Dispose()
        End Try
        Return nClosed
    End Function

    <Fact>
    Public Sub LogsOnAndOff()
        Assert.True(_oConnection.Connect())
        Assert.True(_oConnection.IsConnected)
        Assert.NotNull(_oConnection.CurrentUser)
        _oConnection.Disconnect()
        Assert.False(_oConnection.IsConnected)

        ' A second connection built directly with the same settings checks that Dispose, not only
        ' Disconnect, leaves it disconnected.
        Dim oOther As New ActConnection() With {.PadFile = _oConnection.PadFile, .UserName = "Chris", .Password = "secret"}
        Assert.True(oOther.Connect())
        oOther.Dispose()
        Assert.False(oOther.IsConnected)
    End Sub

    <Fact>
    Public Sub ARejectedLogOnWarnsAndReturnsFalse()
        _oConnection.Password = "wrong"
        ' bResult starts as True, so the later assertion shows that Connect actually returned
        ' False and did not just leave the value alone.
        Dim bResult As Boolean = True
        ' Exactly one box must be closed, so the rejected log-on warns once and still returns.
        Assert.Equal(1, ClosingMessageBoxes(Sub() bResult = _oConnection.Connect()))
        Assert.False(bResult)
        Assert.False(_oConnection.IsConnected)
    End Sub

    <Fact>
    Public Sub ListsContactsSortedByFullNameOrFilteredByLastName()
        _oConnection.Connect()
        Dim oContacts As New ActContacts()
        ' With no filter the two sample contacts come back sorted by full name, so index 0 is Ann
        ' Baker and setting Index to 1 moves to David Archer.
        Assert.True(oContacts.GetList())
        Assert.Equal(2, oContacts.Count)
        Assert.Equal("Ann Baker", oContacts.FullName)
        oContacts.Index = 1
        Assert.Equal("David Archer", oContacts.FullName)

        ' The lower-case fragment "arch" still finds Archer, and Count drops to 1.
        Assert.True(oContacts.GetList("arch"))
        Assert.Equal(1, oContacts.Count)
        Assert.Equal("Archer", oContacts.LastName)
    End Sub

    <Fact>
    Public Sub FindsAContactByLastNameAndBusinessPostcode()
        _oConnection.Connect()
        Dim oContacts As New ActContacts()
        Assert.True(oContacts.FindContact("Baker", "LS1 4AB"))
        Assert.Equal("Ann", oContacts.FirstName)
        ' The same last name with a different postcode gives False and leaves the list empty.
        Assert.False(oContacts.FindContact("Baker", "M1 1AA"))
        Assert.Equal(0, oContacts.Count)
    End Sub

    <Fact>
    Public Sub SelectsTheCurrentContactByIDByFullNameOrFromTheUI()
        _oConnection.Connect()
        Dim oContacts As New ActContacts()
        Dim oState As ActApplicationState = ActApp.Instance.ActApplication.ApplicationState
        ' Before any contact has been selected, GetCurrentContact throws with this exact message.
        Assert.Equal("Current contact unavailable", Assert.ThrowsAny(Of Exception)(Sub() oContacts.GetCurrentContact()).Message)

        oContacts.GetList("Archer")
        ' Archer's ID is kept so the test can later switch back to him by ID after selecting Baker
        ' by name.
        Dim uidArcher As Guid = oContacts.ContactID
        Assert.True(oContacts.SetCurrentContact("Ann Baker"))
        Assert.Equal("Baker", oContacts.LastName)
        ' Selecting by ID also sets the application state's current contact, which the next line
        ' checks.
        Assert.True(oContacts.SetCurrentContact(uidArcher))
        Assert.Equal(uidArcher, oState.CurrentContact.ID)
        ' An unknown GUID returns False and leaves the held contact as Archer.
        Assert.False(oContacts.SetCurrentContact(Guid.NewGuid()))
        Assert.Equal(uidArcher, oContacts.ContactID)

        ' A fresh ActContacts reads the contact selected above through the application state.
        Dim oOther As New ActContacts()
        oOther.GetCurrentContact()
        Assert.Equal("David Archer", oOther.FullName)
    End Sub

    <Fact>
    Public Sub AddsFillsAndSavesAContact()
        _oConnection.Connect()
        Dim oContacts As New ActContacts()
        Assert.True(oContacts.AddContact())
        oContacts.FirstName = "Carol"
        oContacts.LastName = "Cooper"
        oContacts.BusinessPostcode = "BS1 5TR"
        oContacts.HomeEmail = "carol@example.com"
        For i As Integer = 1 To 10
            oContacts.User(i) = "U" & i
        Next
        oContacts.BusinessCity = "Bristol"
        ' Setting Nothing reads back as an empty string, not Nothing.
        oContacts.BusinessCity = Nothing
        Assert.Equal(String.Empty, oContacts.BusinessCity)
        ' User is indexed 1 to 10, so both 0 and 11 throw this message, whether read or written.
        Assert.Equal("Ordinal value out of range", Assert.ThrowsAny(Of Exception)(Function() oContacts.User(0)).Message)
        Assert.Equal("Ordinal value out of range", Assert.ThrowsAny(Of Exception)(Sub() oContacts.User(11) = "x").Message)
        Assert.True(oContacts.UpdateContact())

        ' Reconnecting makes the checks below read the saved contact through a new session.
        _oConnection.Disconnect()
        _oConnection.Connect()
        Dim oRead As New ActContacts()
        ' "BS1" finds the contact saved with "BS1 5TR", so a leading part of the postcode is
        ' enough to match.
        Assert.True(oRead.FindContact("Cooper", "BS1"))
        Assert.Equal("Carol", oRead.FirstName)
        Assert.Equal("carol@example.com", oRead.HomeEmail)
        Assert.Equal("U3", oRead.User(3))
        Assert.Equal("U10", oRead.User(10))
        ' A field that was never set reads back as an empty string.
        Assert.Equal(String.Empty, oRead.MiddleName)
    End Sub
End Class
