Imports System.Reflection

''' <summary>The wizard's pages, driven through frmMain against the SQL Server stand-in.</summary>
Public Class WizardTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' xUnit builds one fixture for the whole class and hands it to every test instance, so all
    ''' tests share one server.
    ''' </summary>
    Private ReadOnly _oServer As SqlServerFixture

    Public Sub New(ByVal oServer As SqlServerFixture)
        _oServer = oServer
        ' xUnit makes a new instance per test, so every test begins with no ServiceManager
        ' database.
        _oServer.Reset()
    End Sub

    ''' <summary>Runs a scenario of Program in a process of its own and gives its exit code.</summary>
    Private Shared Function ExitCodeOf(ByVal sScenario As String) As Integer
        ' Scenarios that end the program run the test assembly itself under mono, where
        ' Program.Main plays them; output is redirected so it stays out of the test log.
        Dim oProcess As Process = Process.Start(New ProcessStartInfo("mono", """" & Assembly.GetExecutingAssembly().Location & """ " & sScenario) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' Fails the test if the scenario is still running after 60 seconds.
        Assert.True(oProcess.WaitForExit(60000))
        Return oProcess.ExitCode
    End Function

    Private Shared Function DatabaseOnly(ByVal eUpdateLicence As DialogResult) As Wizard
        Dim oWizard As New Wizard()
        oWizard.Click("cmdNext")
        ' As the tests use it, RadioButton1 takes the path that skips installing SQL Server.
        oWizard.Find(Of RadioButton)("RadioButton1").Checked = True
        oWizard.Click("cmdNext", eUpdateLicence)
        Return oWizard
    End Function

    Private Shared Sub SetAccount(ByVal oWizard As Wizard, ByVal sUser As String, ByVal sPassword As String, ByVal sConfirm As String)
        oWizard.Find(Of TextBox)("txtUserName").Text = sUser
        oWizard.Find(Of TextBox)("txtPassword").Text = sPassword
        oWizard.Find(Of TextBox)("txtConfirmPassword").Text = sConfirm
    End Sub

    <Fact>
    Public Sub OpensOnTheWelcomePageTitledWithItsVersionAndCancelAsksFirst()
        Dim oWizard As New Wizard()
        Assert.Equal("grpStep1", oWizard.Page())
        Assert.Equal("SAM Install and Configuration v1.4.0.0", oWizard.Form.Text)
        oWizard.Click("cmdCancel", DialogResult.No)
        Assert.Contains("abort the installation", oWizard.Messages.Single())
        Assert.Equal("grpStep1", oWizard.Page())
        ' Program returns 99 if the program is still running after the scenario, so 0 can only
        ' come from the program ending after Cancel is confirmed with Yes.
        Assert.Equal(0, ExitCodeOf("cancel"))
    End Sub

    <Fact>
    Public Sub SqlServerInstallRunsTheSetupProgramOrAsksAboutTheLicence()
        Dim oExpress As New Wizard()
        oExpress.ToRegistration()
        Assert.Equal("grpRegDetails", oExpress.Page())
        Assert.Empty(oExpress.Messages)

        Dim oStandard As New Wizard()
        oStandard.Click("cmdNext")
        oStandard.Find(Of RadioButton)("rbtInstallStandard").Checked = True
        For i As Integer = 1 To 5
            oStandard.Find(Of TextBox)("txtSQLKey" & i).Text = "AB3D" & i
        Next
        ' The dialog is reached through its private backing field; setting SelectedPath beforehand
        ' means the OK answer returns the temp folder.
        Dim oFolder As FolderBrowserDialog = CType(GetType(SAMDBConfig.frmMain).GetField("_FolderBrowserDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oStandard.Form), FolderBrowserDialog)
        oFolder.SelectedPath = IO.Path.GetTempPath()
        oStandard.Click("cmdNext")
        Assert.Equal("grpStep3", oStandard.Page())
        Assert.Contains("Unable to install SQL Server", oStandard.Find(Of Label)("lblMessage").Text)

        Dim oLicence As Wizard = DatabaseOnly(DialogResult.Yes)
        Assert.Contains("upgrade your current license", oLicence.Messages.Single())
        Assert.Equal("grpRegDetails", oLicence.Page())
        ' Updating a licence offers only the registered choice, already selected.
        Assert.False(oLicence.Find(Of RadioButton)("optTrial").Visible)
        Assert.True(oLicence.Find(Of RadioButton)("optRegistered").Checked)
    End Sub

    <Fact>
    Public Sub RegistrationChecksTheCompanyNameAndEmail()
        Dim oWizard As New Wizard()
        oWizard.ToRegistration()
        oWizard.Find(Of TextBox)("txtCompanyName").Text = "Acme"
        oWizard.Find(Of TextBox)("txtEmail").Text = "it@example.com"
        ' The email is valid here, so the only message comes from the four-letter company name;
        ' the second click fails only on the email, and Messages keeps both in order.
        oWizard.Click("cmdNext")
        Assert.Equal("grpRegDetails", oWizard.Page())
        oWizard.Find(Of TextBox)("txtCompanyName").Text = "Acme Trading"
        oWizard.Find(Of TextBox)("txtEmail").Text = "it.example.com"
        oWizard.Click("cmdNext")
        Assert.Equal("grpRegDetails", oWizard.Page())
        Assert.Equal({"Please specify a valid company name", "Please specify a valid email address"}, oWizard.Messages)
    End Sub

    <Fact>
    Public Sub TheRegisteredPathShowsAKeyAndTheLicenceCheckRefusesTheResponse()
        Dim oWizard As New Wizard()
        oWizard.ToRegistration()
        oWizard.Find(Of TextBox)("txtCompanyName").Text = "Acme Trading"
        oWizard.Find(Of TextBox)("txtEmail").Text = "it@example.com"
        oWizard.Find(Of RadioButton)("optRegistered").Checked = True
        oWizard.Click("cmdNext")
        Assert.Equal("grpRegConfirm", oWizard.Page())
        ' The shown key is split over five boxes, txtKey1 to txtKey5, of five characters each, 25
        ' in all.
        Dim fnShownKey As Func(Of String) = Function() String.Concat(Enumerable.Range(1, 5).Select(Function(i) oWizard.Find(Of TextBox)("txtKey" & i).Text))
        Dim sKey As String = fnShownKey()
        Assert.Equal(25, sKey.Length)

        For i As Integer = 1 To 5
            ' Box i gets characters (i-1)*5 to (i-1)*5+4; box 3, for example, gets characters 10
            ' to 14.
            oWizard.Find(Of TextBox)("txtConfirm" & i).Text = sKey.Substring((i - 1) * 5, 5)
        Next
        oWizard.Click("cmdNext", DialogResult.Yes)
        Assert.Contains("Do you wish to retry?", oWizard.Messages.Single())
        Assert.Equal("grpRegConfirm", oWizard.Page())
        Assert.Equal(sKey, fnShownKey())
        Assert.Equal(1, ExitCodeOf("refused"))
    End Sub

    <Fact>
    Public Sub ACleanInstallReachesTheCurrentVersionWithATrialLicenceAndAnAdministrator()
        Dim oWizard As New Wizard()
        oWizard.ToDatabaseAsTrial()
        Assert.Equal("grpLogonDetails", oWizard.Page())
        Assert.Equal(1040, _oServer.Scalar("SELECT DBVersion FROM HostCompanySetup"))
        Assert.Equal(1, _oServer.Scalar("SELECT COUNT(*) FROM License"))
        Dim dtStart As Date = _oServer.Scalar("SELECT StartLicense FROM License")
        ' A trial ends exactly 30 days after it starts and allows two connections.
        Assert.Equal(dtStart.AddDays(30), _oServer.Scalar("SELECT EndLicense FROM License"))
        Assert.Equal(2, _oServer.Scalar("SELECT MaxConnections FROM License"))

        SetAccount(oWizard, "", "secret", "secret")
        oWizard.Click("cmdNext")
        SetAccount(oWizard, "admin", "secret", "Secret")
        oWizard.Click("cmdNext")
        ' Each failed Next adds one message and stays on the page: an empty user name first, then
        ' a password confirmation differing only in case.
        Assert.Equal({"Please specify a valid UserName", "The Password and Confirmation Password do not match"}, oWizard.Messages)
        Assert.Equal("grpLogonDetails", oWizard.Page())

        SetAccount(oWizard, "admin", "secret", "secret")
        oWizard.Click("cmdNext")
        Assert.Equal("grpStep3", oWizard.Page())
        Assert.Contains("completed successfully", oWizard.Find(Of Label)("lblMessage").Text)
        Assert.Equal(1, _oServer.Scalar("SELECT RolesID FROM Users WHERE UserName = 'admin' AND UserPassword = 'secret' AND Active = 1"))
        Assert.Equal("Administrator", _oServer.Scalar("SELECT RoleName FROM Roles WHERE RolesID = 1"))
    End Sub

    <Fact>
    Public Sub AnExistingAccountIsReusedAfterAQuestionAndDomainsAreStripped()
        Dim oWizard As New Wizard()
        oWizard.ToDatabaseAsTrial()
        ' Rows are added after the database exists, with domain-prefixed names; the INSERT's
        ' Nothing result is ignored.
        _oServer.Scalar("INSERT INTO Users (UserName, RolesID, Email, DisplayName, Active) VALUES ('EXAMPLE\jsmith', 2, '', 'John', 0)")
        _oServer.Scalar("INSERT INTO Users (UserName, RolesID, Email, DisplayName, Active) VALUES ('EXAMPLE\jdoe', 2, '', 'Jane', 0)")

        SetAccount(oWizard, "jsmith", "secret", "secret")
        ' Yes accepts reusing the account: the count stays 2, so the existing row is updated,
        ' keeping DisplayName 'John' and taking RolesID 1, Active 1 and the new password.
        oWizard.Click("cmdNext", DialogResult.Yes)
        Assert.Contains("already exists", oWizard.Messages.Single())
        Assert.Equal("grpStep3", oWizard.Page())
        Assert.Equal(2, _oServer.Scalar("SELECT COUNT(*) FROM Users"))
        Assert.Equal(1, _oServer.Scalar("SELECT RolesID FROM Users WHERE UserName = 'jsmith' AND UserPassword = 'secret' AND Active = 1 AND DisplayName = 'John'"))
        ' The prefix is stripped from the other account too, though it was not chosen.
        Assert.Equal(1, _oServer.Scalar("SELECT COUNT(*) FROM Users WHERE UserName = 'jdoe'"))
    End Sub

    <Fact>
    Public Sub ASecondRunFindsTheLatestOrANewerVersionAndStops()
        ' The first run builds the current database; Call is needed because a VB statement cannot
        ' begin with New.
        Call New Wizard().ToDatabaseAsTrial()
        Dim oLatest As Wizard = DatabaseOnly(DialogResult.No)
        Assert.Contains("already have the latest version", oLatest.Messages.Last())
        Assert.Equal("grpStep3", oLatest.Page())
        Assert.True(oLatest.Find(Of Button)("cmdExit").Visible)

        ' Raising the stored version past the current one makes the database newer than the
        ' program.
        _oServer.Scalar("UPDATE HostCompanySetup SET DBVersion = 1041")
        Dim oNewer As Wizard = DatabaseOnly(DialogResult.No)
        Assert.Contains("more recent version of the database", oNewer.Messages.Last())
        Assert.Equal("grpStep3", oNewer.Page())
    End Sub

    <Fact>
    Public Sub AnExistingLicenceIsReplacedOnlyAfterAsking()
        Call New Wizard().ToDatabaseAsTrial()
        Dim nFirst As Long = _oServer.Scalar("SELECT License_ID FROM License")

        Dim oKeep As New Wizard()
        ' No answers the question about the existing licence, so the install stops and the first
        ' licence row stays.
        oKeep.ToDatabaseAsTrial(DialogResult.No)
        Assert.Equal("grpStep3", oKeep.Page())
        Assert.Contains("Unable to install a new license", oKeep.Find(Of Label)("lblMessage").Text)
        Assert.Equal(nFirst, _oServer.Scalar("SELECT License_ID FROM License"))

        Dim oReplace As New Wizard()
        oReplace.ToDatabaseAsTrial(DialogResult.Yes)
        Assert.Contains("existing license key has been found", oReplace.Messages.Single())
        Assert.Equal(1, _oServer.Scalar("SELECT COUNT(*) FROM License"))
        ' Yes replaces it: still one row, but with a new License_ID.
        Assert.NotEqual(nFirst, _oServer.Scalar("SELECT License_ID FROM License"))
    End Sub
End Class
