Option Explicit On

Imports System.IO
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Wizard form that steps through optional SQL Server setup, license registration, database
''' creation or upgrade and administrator account setup. The current step lives in _eCurrentPage and
''' DisplayPage renders it, while cmdNext_Click and cmdBack_Click move between steps by arithmetic
''' on the page value.
''' </summary>
Public Class frmMain

#Region "Declarations"

    ''' <summary>
    ''' Pages are advanced and rewound with += and -=, so the numeric order here is the wizard
    ''' order. Inserting or reordering a member changes every jump in cmdNext_Click and
    ''' cmdBack_Click.
    ''' </summary>
    Private Enum enumPage
        eWelcome = 0
        eInstallSQL = 1
        eInstallingSQL = 2
        eRegistration = 3
        eConfirmation = 4
        eInstallDatabase = 5
        eLogonDetails = 6
        eComplete = 7
        eError = 8
    End Enum

    ''' <summary>
    ''' Set on the SQL page by the radio handlers. InstallSQL picks its setup folder, embedded .ini
    ''' resource and extra arguments from it, and eDatabaseOnly makes cmdNext_Click skip the
    ''' installer page.
    ''' </summary>
    Private Enum enumSQLInstall
        eExpress = 0
        eStandard = 1
        eUpgrade = 2
        eDatabaseOnly = 3
    End Enum

    ''' <summary>
    ''' Written to the keygen's CustomerID when the registered option is chosen.
    ''' </summary>
    Private Const C_PRODUCT_CODE As Integer = 1
    ''' <summary>
    ''' Target database version. InstallDatabase upgrades one step at a time until DBVersion in
    ''' HostCompanySetup equals this value, and it refuses any database above it.
    ''' </summary>
    Private Const C_VERSION As Integer = 1040
    ''' <summary>
    ''' Shared length for both the SQL Server product key and the confirmation code: five boxes of
    ''' five characters each.
    ''' </summary>
    Private Const C_KEYLENGTH As Integer = 25
    Private _eCurrentPage As enumPage
    ''' <summary>
    ''' Shared connection. InstallDatabase opens it on master, and DatabaseExists and SetCommandType
    ''' run commands on it, so it must be open before they are called. DoLogon replaces it with a
    ''' connection to the ServiceManager database.
    ''' </summary>
    Private _sqlConn As SqlClient.SqlConnection
    Private _sTitle As String

    Private _oLANNELIAKeyGen As CHSLKeyGen
    ''' <summary>
    ''' Changed only by Initialise, from the "installsql" command-line argument.
    ''' </summary>
    Private _bSkipInstallSQL As Boolean = True
    Private _eInstallSQL As enumSQLInstall
    ''' <summary>
    ''' Cleared only when the user picks the database-only option and declines to update license
    ''' information. DisplayPage then skips SetupLicense.
    ''' </summary>
    Private _bInstallLicense As Boolean = True
    Private _sUserName As String
    Private _sPassword As String
    ''' <summary>
    ''' Set by InstallDatabase when upgrading from version 1018 or earlier. It decides whether the
    ''' logon details page is shown or passed through.
    ''' </summary>
    Private _bUsersUpdated As Boolean

#End Region

#Region "Form Events"

    ''' <summary>
    ''' From eRegistration, Back jumps two steps to eInstallSQL, because displaying eInstallingSQL
    ''' would run the installer again. Every other page steps back by one.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        If _eCurrentPage = enumPage.eRegistration Then
            _eCurrentPage = enumPage.eInstallSQL
        Else
            _eCurrentPage -= 1
        End If

        DisplayPage(_eCurrentPage)
    End Sub

    ''' <summary>
    ''' Validates the current page and may move _eCurrentPage further. It then always adds one more
    ''' at the end and displays that page. A page that must stay on screen uses Exit Sub to skip the
    ''' final increment.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim eResult As DialogResult

        Select Case _eCurrentPage

            Case enumPage.eInstallSQL
                ' Database-only example: choosing No adds 2 here, 1 below and 1 at the end, so
                ' eInstallSQL (1) becomes eInstallDatabase (5). Choosing Yes adds 1 and 1 and
                ' lands on eRegistration (3). Other install types get only the final increment and
                ' land on eInstallingSQL, which runs the installer.
                If _eInstallSQL = enumSQLInstall.eDatabaseOnly Then
                    eResult = MsgBox("You have chosen to upgrade your existing database, do you also need to upgrade your current license information?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    If eResult = Windows.Forms.DialogResult.No Then
                        _bInstallLicense = False
                        _eCurrentPage += 2
                    Else
                        ' A license update for an existing database is always a registered one, so
                        ' the trial choice is hidden and registered is forced.
                        optTrial.Visible = False
                        optRegistered.Visible = False
                        optRegistered.Checked = True
                    End If
                    _eCurrentPage += 1
                End If

            Case enumPage.eRegistration
                If txtCompanyName.Text.Length < 5 Then
                    MsgBox("Please specify a valid company name", MsgBoxStyle.Critical, _sTitle)
                    Exit Sub
                End If

                If Not txtEmail.Text.Contains("@") Or txtEmail.Text.Length < 5 Then
                    MsgBox("Please specify a valid email address", MsgBoxStyle.Critical, _sTitle)
                    Exit Sub
                End If

                ' The keygen needs these three values before DisplayPage calls GenerateRegKey on
                ' the confirmation page. Trial users instead get an extra increment, so
                ' eRegistration (3) goes straight to eInstallDatabase (5) with no confirmation
                ' page.
                If optRegistered.Checked Then
                    _oLANNELIAKeyGen.CustomerName() = txtCompanyName.Text
                    _oLANNELIAKeyGen.CustomerEmail() = txtEmail.Text
                    _oLANNELIAKeyGen.CustomerID() = C_PRODUCT_CODE
                Else
                    'skip registration
                    _eCurrentPage += 1
                End If

            Case enumPage.eConfirmation
                ' The five typed response blocks are handed to the keygen and checked by
                ' ChallengeRespKey. On failure, ErrorMessage holds the reason shown to the user.
                With _oLANNELIAKeyGen
                    .SetRespKeyBlock(0, txtConfirm1.Text)
                    .SetRespKeyBlock(1, txtConfirm2.Text)
                    .SetRespKeyBlock(2, txtConfirm3.Text)
                    .SetRespKeyBlock(3, txtConfirm4.Text)
                    .SetRespKeyBlock(4, txtConfirm5.Text)

                    If Not .ChallengeRespKey Then
                        eResult = MsgBox(.ErrorMessage & vbCrLf & "Do you wish to retry?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, _sTitle)
                        If eResult = Windows.Forms.DialogResult.No Then
                            'abort
                            DisplayPage(enumPage.eError, .ErrorMessage)
                            Exit Sub
                        Else
                            ' Setting eRegistration lets the final increment land on eConfirmation
                            ' again, so DisplayPage generates and shows a registration key afresh
                            ' for another attempt.
                            _eCurrentPage = enumPage.eRegistration
                        End If
                    End If
                End With

            ' When _bUsersUpdated is False, DisplayPage passes through this page by calling
            ' cmdNext_Click itself, so no validation is needed. The password comparison is
            ' case-sensitive because ignoreCase is False.
            Case enumPage.eLogonDetails
                If _bUsersUpdated Then
                    If String.IsNullOrEmpty(txtUserName.Text) Then
                        MsgBox("Please specify a valid UserName", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    If String.IsNullOrEmpty(txtPassword.Text) Then
                        MsgBox("Please specify a valid Password", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    If String.Compare(txtPassword.Text, txtConfirmPassword.Text, False) <> 0 Then
                        MsgBox("The Password and Confirmation Password do not match", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    _sUserName = txtUserName.Text
                    _sPassword = txtPassword.Text

                    ' DoLogon shows its own database errors. A False return keeps the user on this
                    ' page to try again.
                    If Not DoLogon() Then
                        MsgBox("Unable to create the specified User account, please wait and try again.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End If
        End Select

        _eCurrentPage += 1

        DisplayPage(_eCurrentPage)
    End Sub

    ''' <summary>
    ''' End stops the application at once, without any further page handling.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim eResult As DialogResult

        eResult = MsgBox("Are you sure that you want to abort the installation?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)

        If eResult = Windows.Forms.DialogResult.Yes Then
            End
        End If
    End Sub

    ''' <summary>
    ''' The error page exits with code 1 so that a calling process can tell a failed run from a
    ''' normal one.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        If _eCurrentPage = enumPage.eError Then
            Environment.Exit(1)
        Else
            End
        End If
    End Sub

    ''' <summary>
    ''' Hides every step group, records ePage as the current page, and sets up buttons and content
    ''' for it. Several pages do work while being displayed (running the SQL installer, generating
    ''' the registration key, installing the database) and then advance themselves through
    ''' cmdNext_Click, so this method can re-enter itself several levels deep. sErrorMessage is used
    ''' only by eError.
    ''' </summary>
    Private Sub DisplayPage(ByVal ePage As enumPage, Optional ByVal sErrorMessage As String = "")
        Dim bResult As Boolean
        Dim nResult As Integer
        Dim sProductKey As String = String.Empty

        grpStep1.Visible = False
        grpStep2.Visible = False
        grpStep3.Visible = False
        grpInstallSQL.Visible = False
        grpInstallingSQL.Visible = False
        grpRegDetails.Visible = False
        grpRegConfirm.Visible = False
        grpLogonDetails.Visible = False

        ' Assigned before the Select so that nested cmdNext_Click or cmdBack_Click calls below
        ' start from this page.
        _eCurrentPage = ePage

        Select Case ePage
            Case enumPage.eWelcome
                SetButtons(True, False, True)
                grpStep1.Visible = True
                grpStep1.BringToFront()

            Case enumPage.eInstallSQL
                SetButtons(True, True, True)
                grpInstallSQL.Visible = True
                grpInstallSQL.BringToFront()
                ' Resets the choice to Express each time the page is shown. The Express handler
                ' runs only if the checked state actually changes.
                rbtInstallExpress.Checked = True

            Case enumPage.eInstallingSQL
                SetButtons(False, False, False)
                grpInstallingSQL.Visible = True
                grpInstallingSQL.BringToFront()
                ' The five boxes are joined even when hidden. InstallSQL uses the result only if
                ' it is exactly 25 letters or digits.
                sProductKey += txtSQLKey1.Text
                sProductKey += txtSQLKey2.Text
                sProductKey += txtSQLKey3.Text
                sProductKey += txtSQLKey4.Text
                sProductKey += txtSQLKey5.Text
                nResult = InstallSQL(sProductKey)
                ' InstallSQL returns 0 when setup fails and 1 otherwise. On 1, cmdNext_Click has
                ' no case for eInstallingSQL, so its plain increment moves on to eRegistration.
                If nResult = 0 Then
                    DisplayPage(enumPage.eError, "Unable to install SQL Server 2005, please consult the SQL Server 2005 installation log for details")
                ElseIf nResult = 1 Then
                    cmdNext_Click(Nothing, Nothing)
                ElseIf nResult = 2 Then
                    cmdBack_Click(Nothing, Nothing)
                End If

            Case enumPage.eRegistration
                SetButtons(True, True, True)
                grpRegDetails.Visible = True
                grpRegDetails.BringToFront()

            Case enumPage.eConfirmation
                SetButtons(False, True, True)
                grpRegConfirm.Visible = True
                grpRegConfirm.BringToFront()

                ' GenerateRegKey relies on the customer fields set by cmdNext_Click on the
                ' registration page.
                If Not _oLANNELIAKeyGen.GenerateRegKey Then
                    DisplayPage(enumPage.eError, _oLANNELIAKeyGen.ErrorMessage)
                Else
                    ' The five generated blocks are shown for the user to pass on. The matching
                    ' response is typed into txtConfirm1 to txtConfirm5.
                    txtKey1.Text = _oLANNELIAKeyGen.GetRegKeyBlock(0)
                    txtKey2.Text = _oLANNELIAKeyGen.GetRegKeyBlock(1)
                    txtKey3.Text = _oLANNELIAKeyGen.GetRegKeyBlock(2)
                    txtKey4.Text = _oLANNELIAKeyGen.GetRegKeyBlock(3)
                    txtKey5.Text = _oLANNELIAKeyGen.GetRegKeyBlock(4)

                    'Set the focus
                    txtConfirm1.Focus()
                End If

            Case enumPage.eInstallDatabase
                SetButtons(True, True, True)
                grpStep2.Visible = True
                grpStep2.BringToFront()
                ' Repaints the page before the long database work blocks the UI thread.
                Application.DoEvents()

                ' InstallDatabase already shows the error page when it fails, so only an exit is
                ' needed here. bResult comes back True only when the database was already current
                ' and no license is being installed.
                If Not InstallDatabase(bResult) Then
                    Exit Sub
                End If
                If _bInstallLicense Then
                    If Not SetupLicense() Then
                        DisplayPage(enumPage.eError, "Unable to install a new license within the database, please contact SytaLor Ltd. for support")
                        Exit Sub
                    End If
                End If
                ' Advances to eLogonDetails. When bResult is True, the error page shown by
                ' InstallDatabase stays up instead.
                If Not bResult Then
                    cmdNext_Click(Nothing, Nothing)
                End If

            Case enumPage.eLogonDetails
                ' Without an upgraded users table there is nothing to collect, so the page
                ' advances straight to eComplete.
                If _bUsersUpdated Then
                    SetButtons(True, False, False)
                    grpLogonDetails.Visible = True
                    grpLogonDetails.BringToFront()
                Else
                    cmdNext_Click(Nothing, Nothing)
                End If

            Case enumPage.eComplete
                SetButtons(False, False, False)
                grpStep3.Visible = True
                grpStep3.BringToFront()
                lblMessage.Text = "The Service Asset Manager Database Configuration tool has completed successfully"
                Application.DoEvents()

            Case enumPage.eError
                SetButtons(False, False, False)
                grpStep3.Visible = True
                grpStep3.BringToFront()
                ' grpStep3 is shared with the completion page, so its caption is changed here for
                ' errors.
                grpStep3.Text = "Installation Notification"
                lblMessage.Text = sErrorMessage

        End Select

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Arguments come in Next, Back, Cancel order. Cancel and Exit share one place: hiding Cancel
    ''' shows Exit, which is how the final pages offer only closing the wizard.
    ''' </summary>
    Private Sub SetButtons(ByVal bNext As Boolean, ByVal bBack As Boolean, ByVal bCancel As Boolean)
        cmdBack.Enabled = bBack
        cmdNext.Enabled = bNext

        If Not bCancel Then
            cmdCancel.Visible = False
            cmdExit.Visible = True
        Else
            cmdCancel.Visible = True
            cmdExit.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Initialise sets _eCurrentPage to eWelcome, so the welcome page is shown first.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Initialise()
        DisplayPage(_eCurrentPage)
    End Sub

#End Region

#Region " SQL Install "

    ''' <summary>
    ''' Copies the embedded .ini for the chosen install type to a temporary file, then runs
    ''' setup.exe from the setup folder with that file and waits for it. Returns 0 when setup fails
    ''' and 1 otherwise, and throws when the resource or setup folder cannot be found.
    ''' </summary>
    Private Function InstallSQL(ByVal sProductKey As String) As Integer
        Dim eResult As DialogResult
        Dim stm As Stream = Nothing
        Dim rd() As Byte
        Dim sIniFileLocation, sArguments As String
        Dim fw As FileStream = Nothing
        Dim sSetupPath As String = String.Empty

        ' GetTempFileName creates an empty temp file and returns its name. Appending .ini gives a
        ' separate path, which is written below and deleted after setup.
        sIniFileLocation = IO.Path.GetTempFileName & ".ini"
        sArguments = String.Empty
        Select Case _eInstallSQL
            Case enumSQLInstall.eExpress
                ' Express setup is expected in a SQLExpress2005 folder beside this executable. The
                ' other types ask the user for the folder.
                sSetupPath = My.Application.Info.DirectoryPath & "\SQLExpress2005"
                stm = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream("SAMDBConfig.sqlexpress.ini")

            Case enumSQLInstall.eStandard
                MsgBox("Please tell the SAM Database Configuration Tool where to look for the SQL Server Standard 2005 Setup application", MsgBoxStyle.Question)
                eResult = FolderBrowserDialog1.ShowDialog()
                If eResult = DialogResult.OK Then
                    sSetupPath = FolderBrowserDialog1.SelectedPath
                Else
                    ' Cancelling the folder dialog sends the wizard back to the install choice
                    ' page.
                    cmdBack_Click(Nothing, Nothing)
                    Return 1
                End If
                stm = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream("SAMDBConfig.sqlstandard.ini")

            Case enumSQLInstall.eUpgrade
                MsgBox("Please tell the SAM Database Configuration Tool where to look for the SQL Server Standard 2005 Setup application", MsgBoxStyle.Question)
                eResult = FolderBrowserDialog1.ShowDialog()
                If eResult = DialogResult.OK Then
                    sSetupPath = FolderBrowserDialog1.SelectedPath
                Else
                    cmdBack_Click(Nothing, Nothing)
                    Return 1
                End If
                stm = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream("SAMDBConfig.sqlupgrade.ini")

        End Select

        ' eDatabaseOnly has no case above and would leave stm as Nothing, but cmdNext_Click never
        ' routes that option to the installer page.
        If stm Is Nothing Then
            Throw New Exception("Unable to locate the selected SQL Server configuration file")
        End If

        ReDim rd(stm.Length)

        If stm.Read(rd, 0, stm.Length) = 0 Then
            Throw New Exception("Unable to read the selected SQL Server configuration file")
        End If

        fw = New FileStream(sIniFileLocation, FileMode.OpenOrCreate)

        Try
            fw.Write(rd, 0, rd.Length)
        Catch ex As Exception
            MsgBox("Unable to write the selected SQL Server configuration file for installation requirements due to the following reason: " & ex.Message, MsgBoxStyle.Exclamation)
            Return 0
        End Try

        ' Both streams are closed before setup runs, so the .ini is fully on disk when the
        ' installer reads it.
        fw.Flush()
        fw.Close()
        stm.Flush()
        stm.Close()
        fw = Nothing
        stm = Nothing
        GC.Collect()

        ' /qb runs the installer with a basic progress UI and no prompts.
        sArguments += " /qb"

        ' Example: five boxes of "ABCDE" give 25 letters, so PIDKEY is added. A key with a dash or
        ' an empty box is left out, and setup runs without PIDKEY.
        If sProductKey.Length = C_KEYLENGTH AndAlso sProductKey.All(AddressOf Char.IsLetterOrDigit) Then
            sArguments += " PIDKEY=" & sProductKey
        End If

        ' SKUUPGRADE=1 tells setup to upgrade the existing edition in place.
        If _eInstallSQL = enumSQLInstall.eUpgrade Then
            sArguments += " SKUUPGRADE=1"
        End If

        ' The path is quoted because temp paths can contain spaces.
        sArguments += " /settings """ & sIniFileLocation & """"

        If String.IsNullOrEmpty(sSetupPath) Then
            Throw New Exception("Unable to locate the SQL Server Setup application")
        End If

        ' A non-zero exit code or a failure to start counts as failure. The temporary .ini is
        ' removed on both paths.
        If Not ShellandWait(sSetupPath & "\setup.exe", sArguments) Then
            MsgBox("The SQL Server installer has failed or was cancelled by the user", MsgBoxStyle.Exclamation)
            File.Delete(sIniFileLocation)
            Return 0
        End If

        File.Delete(sIniFileLocation)

        Return 1

    End Function

    ''' <summary>
    ''' Starts the process and waits on the calling thread until it ends, so the form does not
    ''' repaint meanwhile. Returns False for a non-zero exit code or any exception, including an
    ''' executable that cannot be started.
    ''' </summary>
    Public Function ShellandWait(ByVal ProcessPath As String, ByVal sArguments As String) As Boolean
        Dim objProcess As System.Diagnostics.Process
        Dim bResult As Boolean = True
        Try
            objProcess = New System.Diagnostics.Process()
            objProcess.StartInfo.FileName = ProcessPath
            objProcess.StartInfo.Arguments = sArguments
            objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            objProcess.Start()
            objProcess.WaitForExit()

            If objProcess.ExitCode <> 0 Then
                bResult = False
            End If

            objProcess.Close()
        Catch
            Return False
        End Try
        Return bResult
    End Function

#End Region

#Region "SQL"

    ''' <summary>
    ''' Connects to master, then loops. Each pass reads the current database version and does one
    ''' action (creating the database, running one upgrade step, or populating a new database) until
    ''' the version equals C_VERSION. bSameVersion is only ever set True, when the database was
    ''' already current and no license is being installed. Returns False after showing the error
    ''' page.
    ''' </summary>
    Private Function InstallDatabase(ByRef bSameVersion As Boolean) As Boolean
        Dim bInstalled As Boolean
        Dim bCleared As Boolean
        Dim bCleanInstall As Boolean
        Dim nProgress As Integer = 0
        Dim nVersion As Integer
        Dim sDBConnectionString As String
        Dim oSQLCmd As New SqlCommand
        Dim sSQL, sQueryLine, sError As String
        Dim vQueries As New List(Of String)

        sSQL = String.Empty
        bCleanInstall = False

        ' The configured base connection string gets the master catalog and sa credentials
        ' appended, so the scripts can create the database and its logins.
        sDBConnectionString = My.MySettings.Default.LANNELIA_SAM
        sDBConnectionString += ";Initial Catalog=master;User ID=sa;Password=YOUR_SA_PASSWORD"

        _sqlConn = New SqlClient.SqlConnection(sDBConnectionString)

        ctlProgress.Value = nProgress

        Try

            ctlProgress.Value = 25
            Application.DoEvents()

            oSQLCmd.Connection = _sqlConn
            _sqlConn.Open()

            ' Example on a server with no database: pass 1 runs the 1010 scripts. Later passes see
            ' 1010, 1011 and so on, and run one upgrade each. The pass that sees 1040 populates
            ' the new database and ends the loop.
            Do
                nVersion = DatabaseExists()
                Select Case nVersion
                    ' DatabaseExists returns -1 when the database exists but its version cannot be
                    ' read.
                    Case -1
                        sError = "The " & My.MySettings.Default.sServiceManager & " Database Configuration tool has detected that a version of the SAM database exists, but it cannot determine the version number." & _
                            "  For this reason, it is recommended that you contact support before proceeding any futher with this installation."

                        MsgBox(sError, MsgBoxStyle.Critical)
                        DisplayPage(enumPage.eError, sError)
                        Return False

                    Case 0
                        'database does not exist, install
                        bCleanInstall = True
                        ' bCleanInstall stops the C_VERSION case from treating this run's result
                        ' as an already-current database. bCleared makes that case run the
                        ' POPULATE script once the upgrades are done.
                        bCleared = True

                        SetButtons(False, False, True)

                        ' The four base scripts are appended to one list in this order and then
                        ' run as one sequence of batches.
                        vQueries = CreateQuery("CREATE", vQueries, 1010)
                        vQueries = CreateQuery("DATABASE", vQueries, 1010)
                        vQueries = CreateQuery("DATA", vQueries, 1010)
                        vQueries = CreateQuery("LOGINS", vQueries, 1010)

                        ctlProgress.Value = 40
                        Application.DoEvents()

                        If Not vQueries Is Nothing Then
                            ' Lines collect in sSQL until a line containing "GO" anywhere, which
                            ' ends the batch and is not itself sent. Empty batches are skipped.
                            ' CreateQuery ends every list with a GO line, so the last batch is
                            ' always sent.
                            For Each sQueryLine In vQueries
                                If sQueryLine.Contains("GO") Then
                                    If Not String.IsNullOrEmpty(sSQL) Then
                                        oSQLCmd.CommandTimeout = 120
                                        oSQLCmd.CommandType = CommandType.Text
                                        oSQLCmd.CommandText = sSQL
                                        ' ExecuteScalar is used only to run the batch; its result
                                        ' is ignored.
                                        oSQLCmd.ExecuteScalar()
                                        sSQL = String.Empty
                                    End If
                                Else
                                    sSQL += sQueryLine & vbCrLf
                                End If
                            Next
                        Else
                            Throw New Exception("Unable to obtain one or more of the SQL data files")
                        End If

                    ' Reached either on the first pass for an already-current database, or after
                    ' this run created or upgraded it. Only the first case leaves bCleanInstall
                    ' False.
                    Case C_VERSION
                        'latest version

                        If Not bCleanInstall Then
                            ' A current database with no license to install leaves nothing to do,
                            ' so the error page is shown and bSameVersion tells DisplayPage not to
                            ' advance. With a license to install, the loop ends and DisplayPage
                            ' goes on to SetupLicense.
                            If Not _bInstallLicense Then
                                'we are not installing a new license or upgrading the DB, therefore nothing to do here
                                sError = "The " & My.MySettings.Default.sServiceManager & " Database Configuration tool has detected that you already have the latest version of the database, therefore setup will discontinue any further with this installation."
                                MsgBox(sError, MsgBoxStyle.Information)
                                DisplayPage(enumPage.eError, sError)
                                bSameVersion = True
                            End If
                            bInstalled = True
                            Exit Do
                        End If

                        If bCleared Then
                            'we have just created a brand new database, we will can now populate with our data this will be the same for every new installation regardless of version number
                            vQueries.Clear()
                            ' POPULATE is read from the resource numbered 9999, so one seed script
                            ' serves every version.
                            vQueries = CreateQuery("POPULATE", vQueries, 9999)

                            ctlProgress.Value = 60
                            Application.DoEvents()

                            If Not vQueries Is Nothing Then
                                For Each sQueryLine In vQueries
                                    If sQueryLine.Contains("GO") Then
                                        If Not String.IsNullOrEmpty(sSQL) Then
                                            oSQLCmd.CommandTimeout = 120
                                            oSQLCmd.CommandType = CommandType.Text
                                            oSQLCmd.CommandText = sSQL

                                            Try
                                                oSQLCmd.ExecuteScalar()
                                            Catch ex As Exception
                                                ' The failed batch text replaces the server's
                                                ' message, and the outer Catch shows it on the error
                                                ' page.
                                                Throw New Exception("Invalid SQL script: " & sSQL)
                                            End Try

                                            sSQL = String.Empty
                                        End If
                                    Else
                                        sSQL += sQueryLine & vbCrLf
                                    End If
                                Next
                            Else
                                Throw New Exception("Unable to obtain one or more of the SQL data files")
                            End If
                        End If

                        bInstalled = True
                        Exit Do

                    Case Is > C_VERSION
                        'we are running on a more recent version of the DB than this application is aware of.  Refuse any further installation
                        sError = "The " & My.MySettings.Default.sServiceManager & " Database Configuration tool has detected that you are running a more recent version of the database, therefore setup will discontinue any further with this installation."
                        MsgBox(sError, MsgBoxStyle.Information)
                        DisplayPage(enumPage.eError, sError)
                        Return False

                    Case Is < C_VERSION
                        ' Upgrading from 1018 or earlier turns on the logon details page, where
                        ' DoLogon strips domains from user names and sets up the administrator
                        ' account.
                        If nVersion <= 1018 Then
                            _bUsersUpdated = True
                        End If

                        'database needs to be migrated to a later version
                        SetButtons(False, False, True)

                        vQueries.Clear()
                        ' Each pass runs the single script for the current version, for example a
                        ' resource ending "1025_UPGRADE.sql" when the database is at 1025.
                        vQueries = CreateQuery("UPGRADE", vQueries, nVersion)

                        ctlProgress.Value = 40
                        Application.DoEvents()

                        If Not vQueries Is Nothing Then
                            For Each sQueryLine In vQueries
                                If sQueryLine.Contains("GO") Then
                                    If Not String.IsNullOrEmpty(sSQL) Then
                                        oSQLCmd.CommandTimeout = 120
                                        oSQLCmd.CommandType = CommandType.Text
                                        oSQLCmd.CommandText = sSQL
                                        Try
                                            oSQLCmd.ExecuteScalar()
                                        Catch ex As Exception
                                            Throw New Exception("Invalid SQL script: " & sSQL)
                                        End Try
                                        sSQL = String.Empty
                                    End If
                                Else
                                    sSQL += sQueryLine & vbCrLf
                                End If
                            Next
                        Else
                            Throw New Exception("Unable to obtain one or more of the SQL data files")
                        End If

                        oSQLCmd.CommandText = 120
                        oSQLCmd.CommandType = CommandType.Text
                        ' In VB, + binds tighter than &, so the version is incremented before
                        ' concatenation. At 1025 the statement sets DBVersion = 1026, which the
                        ' next DatabaseExists call reads.
                        oSQLCmd.CommandText = "UPDATE [dbo].[HostCompanySetup] SET [DBVersion] = " & nVersion + 1
                        oSQLCmd.ExecuteScalar()


                        ' Marks that this run changed the database, so reaching C_VERSION
                        ' afterwards ends the loop without the already-current message.
                        bCleanInstall = True

                    Case Else

                End Select

            Loop Until bInstalled

        Catch ex As Exception
            ' Errors from the scripts or from DatabaseExists end up here and are shown on the
            ' error page.
            DisplayPage(enumPage.eError, ex.Message)
            Return False
        Finally
            ' Runs on every exit, including the early Return False paths, so the connection is
            ' closed and the bar reaches 100.
            _sqlConn.Close()
            ctlProgress.Value = 100
            Application.DoEvents()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Works against the ServiceManager database. It first strips any domain prefix from every
    ''' stored user name, then creates or reuses the account named _sUserName, setting its password,
    ''' role 1 and active flag. Shows any failure and returns False, which keeps the user on the
    ''' logon page.
    ''' </summary>
    Private Function DoLogon() As Boolean
        Dim oUserDT As New LANNELIA_SCMDataSet.UsersDataTable
        Dim oUser As LANNELIA_SCMDataSet.UsersRow
        Dim eResult As DialogResult
        Dim bUpdateUser As Boolean
        Dim nPos As Integer
        Dim sDBConnectionString As String
        Dim oUserTA As New LANNELIA_SCMDataSetTableAdapters.UsersTableAdapter

        sDBConnectionString = My.MySettings.Default.LANNELIA_SAM
        sDBConnectionString += ";Initial Catalog=ServiceManager;User ID=ServiceManagerUser;Password=YOUR_DB_PASSWORD"

        _sqlConn = New SqlClient.SqlConnection(sDBConnectionString)

        oUserTA.Connection = _sqlConn

        oUserTA.Fill(oUserDT)

        If oUserDT.Count > 0 Then

            For Each oUser In oUserDT
                'remove the domain from that user
                nPos = InStr(oUser.UserName, "\", CompareMethod.Text)
                If nPos > 0 Then
                    With oUser
                        .BeginEdit()
                        oUser.UserName = Mid(oUser.UserName, nPos + 1)
                        .EndEdit()
                    End With
                End If
            Next

            Try
                oUserTA.Update(oUserDT)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Return False
            End Try

        End If

        ' The lookup uses the name typed on the logon page, which can now match a stored name
        ' whose domain was stripped above.
        oUserTA.FillByUserName(oUserDT, _sUserName)

        ' An existing account becomes the administrator only with the user's consent. Declining
        ' returns to the logon page so a different name can be entered.
        If oUserDT.Count = 1 Then
            eResult = MsgBox("This User account already exists in the Database, do you want to use this Account as the Administration account?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question)
            If eResult = Windows.Forms.DialogResult.Yes Then
                bUpdateUser = True
            Else
                Return False
            End If
        End If

        If oUserDT.Count > 1 Then
            MsgBox("More than one account exists with the same User Name, please use a different User Name", MsgBoxStyle.Exclamation)
            Return False
        End If

        ' New accounts get the display name Administrator and an empty email. Both paths then
        ' receive the same password, role and active values.
        If Not bUpdateUser Then
            oUser = oUserDT.NewUsersRow
            oUser.UserName = _sUserName
            oUser.DisplayName = "Administrator"
            oUser.Email = String.Empty
        Else
            oUser = oUserDT.Item(0)
        End If

        With oUser
            .BeginEdit()
            .UserPassword = _sPassword
            .RolesID = 1
            .Active = True
            .EndEdit()
        End With

        Try
            If Not bUpdateUser Then
                ' Only a new row is added here. A reused row is already in the table, and Update
                ' saves its edits.
                oUserDT.AddUsersRow(oUser)
            End If
            oUserTA.Update(oUserDT)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

        Return True
    End Function

    Private Function CreateQuery(ByVal sFile As String, Optional ByVal vCurrentQuery As List(Of String) = Nothing, Optional ByVal nThisVersion As Integer = C_VERSION) As List(Of String)
        Dim sr As StreamReader
        Dim line As String
        Dim rnames() As String = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceNames()

        For Each sname As String In rnames
            ' Only the first matching resource name is used.
            If sname.EndsWith(nThisVersion & "_" & sFile & ".sql") Then
                sr = New StreamReader(System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream(sname))
                Exit For
            End If
        Next

        If sr Is Nothing Then
            Return Nothing
        End If

        If vCurrentQuery Is Nothing Then
            vCurrentQuery = New List(Of String)
        End If

        Do While Not sr.EndOfStream
            line = sr.ReadLine
            If Not String.IsNullOrEmpty(line) Then
                vCurrentQuery.Add(line)
            End If
        Loop
        sr.Close()

        ' A file that does not end with GO gets one added, so the caller runs its last batch.
        If String.Compare(vCurrentQuery.Item(vCurrentQuery.Count - 1), "GO") <> 0 Then
            vCurrentQuery.Add("GO")
        End If

        If vCurrentQuery.Count > 0 Then
            Return vCurrentQuery
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns 0 when no ServiceManager database exists, its DBVersion otherwise, and -1 when that
    ''' version cannot be read. Runs on the shared _sqlConn, which must already be open.
    ''' </summary>
    Private Function DatabaseExists() As Integer
        Dim nVersion As Integer = 0
        ' db_id gives NULL for a missing database, and IsNull turns that into 0, so the output
        ' parameter always receives a value.
        Dim sSQL As String = "SELECT @DBID = IsNull( db_id('ServiceManager'), 0)"
        Dim oSQLCmd As New SqlCommand

        AddParamToSQLCmd(oSQLCmd, "@DBID", SqlDbType.Int, 0, ParameterDirection.Output, Nothing)
        SetCommandType(oSQLCmd, CommandType.Text, sSQL)

        oSQLCmd.ExecuteScalar()

        If oSQLCmd.Parameters.Item("@DBID").Value = 0 Then
            Return nVersion
        End If

        ' USE persists on the connection, so once the database exists, later batches in
        ' InstallDatabase run in ServiceManager rather than master unless they switch database
        ' themselves.
        sSQL = "USE [ServiceManager] SELECT @Version = DBVersion FROM HostCompanySetup"
        oSQLCmd = New SqlClient.SqlCommand

        AddParamToSQLCmd(oSQLCmd, "@Version", SqlDbType.Int, 0, ParameterDirection.Output, Nothing)
        SetCommandType(oSQLCmd, CommandType.Text, sSQL)

        oSQLCmd.ExecuteScalar()
        Try
            ' With no row in HostCompanySetup the output stays DBNull, the conversion to Integer
            ' fails, and -1 is returned. A missing table instead makes ExecuteScalar throw to the
            ' caller.
            nVersion = oSQLCmd.Parameters.Item("@Version").Value
        Catch ex As Exception
            nVersion = -1
        End Try

        Return nVersion

    End Function

    ''' <summary>
    ''' Writes one license row in the ServiceManager database: a registered license from the
    ''' keygen's customer values when optRegistered is checked, otherwise a 30-day trial. An
    ''' existing license is replaced only if the user agrees. Returns False after any refusal or
    ''' failure, so DisplayPage shows the error page.
    ''' </summary>
    Private Function SetupLicense() As Boolean
        Dim oLicenseDT As New LANNELIA_SCMDataSet.LicenseDataTable
        Dim oSQLConnection As New SqlConnection
        Dim sDBConnectionString As String
        Dim dtPeriod1 As Date

        Dim dtPeriod2 As Date
        Dim eResult As DialogResult

        dtPeriod1 = Now

        sDBConnectionString = My.MySettings.Default.LANNELIA_SAM
        sDBConnectionString += ";Initial Catalog=ServiceManager;User ID=ServiceManagerUser;Password=YOUR_DB_PASSWORD"

        oSQLConnection.ConnectionString = sDBConnectionString

        Try
            oSQLConnection.Open()
            ' Fill returns the row count, so any existing license rows trigger the replace prompt
            ' below.
            LicenseTableAdapter.Connection = oSQLConnection

            'check for any existing license entries
            If LicenseTableAdapter.Fill(oLicenseDT) > 0 Then
                eResult = MsgBox("An existing license key has been found on this system, do you wish to update the License details for this software?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, _sTitle)
                If eResult = Windows.Forms.DialogResult.Yes Then
                    ' DeleteLicense returns the number of rows removed. 0 means nothing was
                    ' deleted, and the insert is not attempted.
                    If LicenseTableAdapter.DeleteLicense = 0 Then
                        MsgBox("Unable to update your existing licensing information from the database, please contact SytaLor Ltd. for support", MsgBoxStyle.Exclamation, _sTitle)
                        Return False
                    End If
                Else
                    Return False
                End If
            End If

            ' Insert returns the affected row count, so 0 means no license row was written.
            If optRegistered.Checked Then
                'do registered license
                If LicenseTableAdapter.Insert(_oLANNELIAKeyGen.CustomerID, dtPeriod1, _oLANNELIAKeyGen.CustomerEmail, _oLANNELIAKeyGen.CustomerType, _oLANNELIAKeyGen.CustomerName, Now) = 0 Then
                    MsgBox("Unable to update the License information to the database, please contact SytaLor Ltd. for support", MsgBoxStyle.Exclamation, _sTitle)
                    Return False
                End If
            Else
                'setup 30 day trial
                dtPeriod2 = DateAdd(DateInterval.Day, 30, dtPeriod1)
                ' Example: run on day D, the trial row gets D as its start value and D plus 30
                ' days in the third column, with 2 in the fourth. In those two columns a
                ' registered license stores the email and customer type.
                If LicenseTableAdapter.Insert(_oLANNELIAKeyGen.CustomerID, dtPeriod1, dtPeriod2, 2, "", dtPeriod1) = 0 Then
                    MsgBox("Unable to update the License information to the database, please contact SytaLor Ltd. for support", MsgBoxStyle.Exclamation, _sTitle)
                    Return False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, _sTitle)
            Return False
        Finally
            oSQLConnection.Close()
        End Try

        Return True

    End Function

#End Region

#Region "Private Procs"
    ''' <summary>
    ''' Must run before the first DisplayPage, because it creates the keygen used by the
    ''' registration pages and sets the starting page.
    ''' </summary>
    Private Sub Initialise()

        _sTitle = My.Application.Info.Title

        Text = Text & " v" & My.Application.Info.Version.Major _
                                    & "." & My.Application.Info.Version.Minor & "." _
                                    & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision

        _oLANNELIAKeyGen = New CHSLKeyGen

        If My.Application.CommandLineArgs.Contains("installsql") Then
            _bSkipInstallSQL = False
        End If

        If Not String.IsNullOrEmpty(_oLANNELIAKeyGen.ErrorMessage) Then
            DisplayPage(enumPage.eError, _oLANNELIAKeyGen.ErrorMessage)
        End If

        _eCurrentPage = enumPage.eWelcome
    End Sub

    ''' <summary>
    ''' Builds a parameter and adds it to sqlCmd. A size is set only when positive, and a Nothing
    ''' value stays Nothing. DatabaseExists uses it for its output parameters.
    ''' </summary>
    Private Sub AddParamToSQLCmd(ByVal sqlCmd As SqlClient.SqlCommand, ByVal paramID As String, ByVal sqlType As SqlDbType, ByVal paramSize As Integer, ByVal paramDirection As ParameterDirection, ByVal paramvalue As Object)
        Dim param As SqlClient.SqlParameter

        If sqlCmd Is Nothing Then
            Throw New ArgumentNullException("sqlCmd")
        End If

        If paramID = String.Empty Then
            Throw New ArgumentOutOfRangeException("paramID")
        End If

        param = New SqlClient.SqlParameter

        param.ParameterName = paramID
        param.SqlDbType = sqlType
        param.Direction = paramDirection

        If paramSize > 0 Then
            param.Size = paramSize
        End If

        If paramvalue Is Nothing = False Then
            param.Value = paramvalue
        Else
            param.Value = Nothing
        End If

        sqlCmd.Parameters.Add(param)

    End Sub

    ''' <summary>
    ''' Also binds the command to the shared _sqlConn, so every command prepared here runs on that
    ''' connection.
    ''' </summary>
    Private Sub SetCommandType(ByVal sqlCmd As SqlCommand, ByVal cmdType As CommandType, ByVal cmdText As String)

        sqlCmd.CommandType = cmdType
        sqlCmd.CommandText = cmdText
        sqlCmd.Connection = _sqlConn

    End Sub
#End Region

#Region "Confirm code changed events"

    ''' <summary>
    ''' Total characters across the five confirmation boxes, compared with C_KEYLENGTH by the
    ''' handlers below.
    ''' </summary>
    Private Function GetConfirmLength() As Integer
        Dim nLength As Integer

        nLength += txtConfirm1.Text.Length
        nLength += txtConfirm2.Text.Length
        nLength += txtConfirm3.Text.Length
        nLength += txtConfirm4.Text.Length
        nLength += txtConfirm5.Text.Length

        Return nLength

    End Function

    ''' <summary>
    ''' Each box handler enables Next only when the five boxes hold 25 characters in total, and
    ''' moves focus on once its box has five characters. The last box moves focus to Next.
    ''' </summary>
    Private Sub txtConfirm1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm1.TextChanged
        If GetConfirmLength() = C_KEYLENGTH Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
        If txtConfirm1.TextLength = 5 Then
            txtConfirm2.Focus()
        End If
    End Sub

    Private Sub txtConfirm2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm2.TextChanged
        If GetConfirmLength() = C_KEYLENGTH Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
        If txtConfirm2.TextLength = 5 Then
            txtConfirm3.Focus()
        End If
    End Sub

    Private Sub txtConfirm3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm3.TextChanged
        If GetConfirmLength() = C_KEYLENGTH Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
        If txtConfirm3.TextLength = 5 Then
            txtConfirm4.Focus()
        End If
    End Sub

    Private Sub txtConfirm4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm4.TextChanged
        If GetConfirmLength() = C_KEYLENGTH Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
        If txtConfirm4.TextLength = 5 Then
            txtConfirm5.Focus()
        End If
    End Sub

    Private Sub txtConfirm5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm5.TextChanged
        If GetConfirmLength() = C_KEYLENGTH Then
            cmdNext.Enabled = True
        Else
            cmdNext.Enabled = False
        End If
        If txtConfirm5.TextLength = 5 Then
            cmdNext.Focus()
        End If
    End Sub
#End Region

#Region "SQL Radio buttons"

    ''' <summary>
    ''' Express needs no product key, so the key boxes are hidden.
    ''' </summary>
    Private Sub rbtInstallExpress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtInstallExpress.CheckedChanged
        _eInstallSQL = enumSQLInstall.eExpress
        lblSQLInfo.Text = "Use this option if you do not have a licensed copy of SQL Server 2005 Standard/Enterprise Edition and you are happy to continue using the Free Edition of SQL Server Express 2005"
        lblSQLProductKey.Visible = False
        txtSQLKey1.Visible = False
        txtSQLKey2.Visible = False
        txtSQLKey3.Visible = False
        txtSQLKey4.Visible = False
        txtSQLKey5.Visible = False
    End Sub

    ''' <summary>
    ''' Standard and upgrade installs take a product key, which is passed to setup as PIDKEY when
    ''' complete.
    ''' </summary>
    Private Sub rbtInstallStandard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtInstallStandard.CheckedChanged
        _eInstallSQL = enumSQLInstall.eStandard
        lblSQLInfo.Text = "Use this option if you do have a licensed copy of SQL Server 2005 Standard/Enterprise Edition and this computer has not yet been setup for SAM"
        lblSQLProductKey.Visible = True
        txtSQLKey1.Visible = True
        txtSQLKey2.Visible = True
        txtSQLKey3.Visible = True
        txtSQLKey4.Visible = True
        txtSQLKey5.Visible = True
    End Sub

    ''' <summary>
    ''' Uses the same setup-folder prompt as Standard, but with the upgrade .ini and SKUUPGRADE=1.
    ''' </summary>
    Private Sub rbtUpgradeExpress_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtUpgradeExpress.CheckedChanged
        _eInstallSQL = enumSQLInstall.eUpgrade
        lblSQLInfo.Text = "Use this option if you already have SQL Server Express 2005 installed from a previous install of SAM on this machine and you wish to upgrade your version of SQL Express 2005 to SQL Express Standard 2005 Edition"
        lblSQLProductKey.Visible = True
        txtSQLKey1.Visible = True
        txtSQLKey2.Visible = True
        txtSQLKey3.Visible = True
        txtSQLKey4.Visible = True
        txtSQLKey5.Visible = True
    End Sub

    ''' <summary>
    ''' Selects the database-only path: cmdNext_Click then skips the installer and goes to
    ''' registration or database installation.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        _eInstallSQL = enumSQLInstall.eDatabaseOnly
        lblSQLInfo.Text = "Use this option if you have already installed SAM and you just want to upgrade the database to the current version"
        lblSQLProductKey.Visible = False
        txtSQLKey1.Visible = False
        txtSQLKey2.Visible = False
        txtSQLKey3.Visible = False
        txtSQLKey4.Visible = False
        txtSQLKey5.Visible = False
    End Sub

#End Region

End Class
