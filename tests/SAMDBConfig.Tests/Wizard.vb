Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' Drives frmMain as the program shows it: its buttons are clicked, and each message box or
''' folder dialog it shows is answered in turn (OK once the answers run out); the message texts
''' are kept.
''' </summary>
Public Class Wizard
    Public ReadOnly Form As New SAMDBConfig.frmMain
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _vAnswers As New Queue(Of DialogResult)

    Public Sub New()
        ' My.Application and My.Settings read the entry assembly and its config, which are the test
        ' runner's here: they are given the program's assembly and this assembly's setting instead.
        Dim oProgram As Assembly = GetType(SAMDBConfig.frmMain).Assembly
        Dim oApplication As Object = oProgram.GetType("SAMDBConfig.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(oApplication, New AssemblyInfo(oProgram))
        Dim oSettings As Configuration.SettingsBase = oProgram.GetType("SAMDBConfig.My.MySettings").GetProperty("Default").GetValue(Nothing)
        oSettings("LANNELIA_SAM") = SqlServerFixture.Setting()
        Form.Show()
        Application.DoEvents()
    End Sub

    Public Function Find(Of T As Control)(ByVal sName As String) As T
        Return CType(Form.Controls.Find(sName, True)(0), T)
    End Function

    Public Function Page() As String
        For Each sName In {"grpStep1", "grpInstallSQL", "grpRegDetails", "grpRegConfirm", "grpStep2", "grpLogonDetails", "grpStep3"}
            If Find(Of Control)(sName).Visible Then Return sName
        Next
        Return Nothing
    End Function

    Public Sub Click(ByVal sButton As String, ByVal ParamArray aAnswers() As DialogResult)
        For Each eAnswer In aAnswers
            _vAnswers.Enqueue(eAnswer)
        Next
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, AddressOf Answer
        oTimer.Start()
        Try
            Find(Of Button)(sButton).PerformClick()
            Application.DoEvents()
        Finally
            oTimer.Dispose()
        End Try
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf oForm Is SAMDBConfig.frmMain OrElse Not oForm.Visible OrElse oForm.DialogResult <> DialogResult.None Then Continue For
            Dim oText As FieldInfo = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If oText IsNot Nothing Then Messages.Add(CStr(oText.GetValue(oForm)))
            oForm.DialogResult = If(_vAnswers.Count > 0, _vAnswers.Dequeue(), DialogResult.OK)
        Next
    End Sub

    ''' <summary>Welcome, SQL Server install (Express), then the registration page.</summary>
    Public Sub ToRegistration()
        Click("cmdNext")
        Click("cmdNext")
    End Sub

    ''' <summary>The registration page filled in for a trial, then on to the database.</summary>
    Public Sub ToDatabaseAsTrial(ByVal ParamArray aAnswers() As DialogResult)
        ToRegistration()
        Find(Of TextBox)("txtCompanyName").Text = "Example Trading"
        Find(Of TextBox)("txtEmail").Text = "it@example.com"
        Find(Of RadioButton)("optTrial").Checked = True
        Click("cmdNext", aAnswers)
    End Sub
End Class

''' <summary>Runs one scenario that ends the program, for a test that watches its exit code.</summary>
Module Program
    Function Main(ByVal args() As String) As Integer
        Dim oWizard As New Wizard()
        Select Case args(0)
            Case "cancel"
                oWizard.Click("cmdCancel", DialogResult.Yes)
            Case "refused"
                oWizard.ToRegistration()
                oWizard.Find(Of TextBox)("txtCompanyName").Text = "Example Trading"
                oWizard.Find(Of TextBox)("txtEmail").Text = "it@example.com"
                oWizard.Find(Of RadioButton)("optRegistered").Checked = True
                oWizard.Click("cmdNext")
                For i As Integer = 1 To 5
                    oWizard.Find(Of TextBox)("txtConfirm" & i).Text = "ABCDE"
                Next
                oWizard.Click("cmdNext", DialogResult.No)
                oWizard.Click("cmdExit")
        End Select
        Return 99
    End Function
End Module
