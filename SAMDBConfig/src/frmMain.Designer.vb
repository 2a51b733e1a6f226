<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.grpStep1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grpStep2 = New System.Windows.Forms.GroupBox
        Me.grpProgress = New System.Windows.Forms.GroupBox
        Me.ctlProgress = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        Me.grpStep3 = New System.Windows.Forms.GroupBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.grpRegDetails = New System.Windows.Forms.GroupBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpRegConfirm = New System.Windows.Forms.GroupBox
        Me.txtKey5 = New System.Windows.Forms.TextBox
        Me.txtKey4 = New System.Windows.Forms.TextBox
        Me.txtKey3 = New System.Windows.Forms.TextBox
        Me.txtKey2 = New System.Windows.Forms.TextBox
        Me.txtKey1 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtConfirm5 = New System.Windows.Forms.TextBox
        Me.txtConfirm4 = New System.Windows.Forms.TextBox
        Me.txtConfirm3 = New System.Windows.Forms.TextBox
        Me.txtConfirm2 = New System.Windows.Forms.TextBox
        Me.txtConfirm1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.grpInstallSQL = New System.Windows.Forms.GroupBox
        Me.txtSQLKey5 = New System.Windows.Forms.TextBox
        Me.txtSQLKey4 = New System.Windows.Forms.TextBox
        Me.txtSQLKey3 = New System.Windows.Forms.TextBox
        Me.txtSQLKey2 = New System.Windows.Forms.TextBox
        Me.txtSQLKey1 = New System.Windows.Forms.TextBox
        Me.lblSQLProductKey = New System.Windows.Forms.Label
        Me.lblSQLInfo = New System.Windows.Forms.Label
        Me.rbtUpgradeExpress = New System.Windows.Forms.RadioButton
        Me.rbtInstallStandard = New System.Windows.Forms.RadioButton
        Me.rbtInstallExpress = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.grpInstallingSQL = New System.Windows.Forms.GroupBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SkinUI1 = New DotNetSkin.SkinUI
        Me.grpLogonDetails = New System.Windows.Forms.GroupBox
        Me.txtConfirmPassword = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.LicenseTableAdapter = New SAMDBConfig.LANNELIA_SCMDataSetTableAdapters.LicenseTableAdapter
        Me.LANNELIA_SCMDataSet = New SAMDBConfig.LANNELIA_SCMDataSet
        Me.optTrial = New System.Windows.Forms.RadioButton
        Me.optRegistered = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.grpStep1.SuspendLayout()
        Me.grpStep2.SuspendLayout()
        Me.grpProgress.SuspendLayout()
        Me.grpStep3.SuspendLayout()
        Me.grpRegDetails.SuspendLayout()
        Me.grpRegConfirm.SuspendLayout()
        Me.grpInstallSQL.SuspendLayout()
        Me.grpInstallingSQL.SuspendLayout()
        Me.grpLogonDetails.SuspendLayout()
        CType(Me.LANNELIA_SCMDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BackgroundImage = My.Resources.Resources.Title
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(582, 81)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(248, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(249, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database Configuration Tool"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.Location = New System.Drawing.Point(404, 338)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.Location = New System.Drawing.Point(323, 338)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(75, 23)
        Me.cmdBack.TabIndex = 3
        Me.cmdBack.Text = "&Back"
        Me.cmdBack.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(485, 338)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'grpStep1
        '
        Me.grpStep1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStep1.Controls.Add(Me.Label3)
        Me.grpStep1.Controls.Add(Me.Label2)
        Me.grpStep1.Location = New System.Drawing.Point(12, 93)
        Me.grpStep1.Name = "grpStep1"
        Me.grpStep1.Size = New System.Drawing.Size(549, 239)
        Me.grpStep1.TabIndex = 5
        Me.grpStep1.TabStop = False
        Me.grpStep1.Text = "Introduction"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(188, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Please select Next to begin installation"
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 26)
        Me.Label2.MaximumSize = New System.Drawing.Size(520, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(510, 26)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = My.MySettings.Default.sWelcomeMessage
        '
        'grpStep2
        '
        Me.grpStep2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStep2.Controls.Add(Me.grpProgress)
        Me.grpStep2.Controls.Add(Me.lblStatus)
        Me.grpStep2.Location = New System.Drawing.Point(12, 93)
        Me.grpStep2.Name = "grpStep2"
        Me.grpStep2.Size = New System.Drawing.Size(549, 144)
        Me.grpStep2.TabIndex = 6
        Me.grpStep2.TabStop = False
        Me.grpStep2.Text = "Install Database"
        '
        'grpProgress
        '
        Me.grpProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProgress.Controls.Add(Me.ctlProgress)
        Me.grpProgress.Location = New System.Drawing.Point(19, 66)
        Me.grpProgress.Name = "grpProgress"
        Me.grpProgress.Size = New System.Drawing.Size(506, 58)
        Me.grpProgress.TabIndex = 2
        Me.grpProgress.TabStop = False
        Me.grpProgress.Text = "Progress"
        '
        'ctlProgress
        '
        Me.ctlProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlProgress.Location = New System.Drawing.Point(21, 25)
        Me.ctlProgress.Name = "ctlProgress"
        Me.ctlProgress.Size = New System.Drawing.Size(467, 15)
        Me.ctlProgress.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(16, 26)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(229, 13)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Please wait while Setup configures SQL Server"
        '
        'grpStep3
        '
        Me.grpStep3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpStep3.Controls.Add(Me.lblMessage)
        Me.grpStep3.Location = New System.Drawing.Point(12, 93)
        Me.grpStep3.Name = "grpStep3"
        Me.grpStep3.Size = New System.Drawing.Size(549, 239)
        Me.grpStep3.TabIndex = 8
        Me.grpStep3.TabStop = False
        Me.grpStep3.Text = "Installation Complete"
        '
        'lblMessage
        '
        Me.lblMessage.AllowDrop = True
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(16, 26)
        Me.lblMessage.MaximumSize = New System.Drawing.Size(520, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(91, 13)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "This is a message"
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.Location = New System.Drawing.Point(485, 338)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(75, 23)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "&Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        Me.cmdExit.Visible = False
        '
        'grpRegDetails
        '
        Me.grpRegDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRegDetails.Controls.Add(Me.optRegistered)
        Me.grpRegDetails.Controls.Add(Me.optTrial)
        Me.grpRegDetails.Controls.Add(Me.txtEmail)
        Me.grpRegDetails.Controls.Add(Me.Label6)
        Me.grpRegDetails.Controls.Add(Me.txtCompanyName)
        Me.grpRegDetails.Controls.Add(Me.Label5)
        Me.grpRegDetails.Controls.Add(Me.Label4)
        Me.grpRegDetails.Location = New System.Drawing.Point(12, 93)
        Me.grpRegDetails.Name = "grpRegDetails"
        Me.grpRegDetails.Size = New System.Drawing.Size(549, 239)
        Me.grpRegDetails.TabIndex = 10
        Me.grpRegDetails.TabStop = False
        Me.grpRegDetails.Text = "Registration Details"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(107, 105)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(422, 20)
        Me.txtEmail.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(66, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Email:"
        '
        'txtCompanyName
        '
        Me.txtCompanyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCompanyName.Location = New System.Drawing.Point(107, 79)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(422, 20)
        Me.txtCompanyName.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Company Name:"
        '
        'Label4
        '
        Me.Label4.AllowDrop = True
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 26)
        Me.Label4.MaximumSize = New System.Drawing.Size(520, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(513, 26)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = My.MySettings.Default.sContactInstructions
        '
        'grpRegConfirm
        '
        Me.grpRegConfirm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRegConfirm.Controls.Add(Me.txtKey5)
        Me.grpRegConfirm.Controls.Add(Me.txtKey4)
        Me.grpRegConfirm.Controls.Add(Me.txtKey3)
        Me.grpRegConfirm.Controls.Add(Me.txtKey2)
        Me.grpRegConfirm.Controls.Add(Me.txtKey1)
        Me.grpRegConfirm.Controls.Add(Me.Label7)
        Me.grpRegConfirm.Controls.Add(Me.txtConfirm5)
        Me.grpRegConfirm.Controls.Add(Me.txtConfirm4)
        Me.grpRegConfirm.Controls.Add(Me.txtConfirm3)
        Me.grpRegConfirm.Controls.Add(Me.txtConfirm2)
        Me.grpRegConfirm.Controls.Add(Me.txtConfirm1)
        Me.grpRegConfirm.Controls.Add(Me.Label8)
        Me.grpRegConfirm.Controls.Add(Me.Label11)
        Me.grpRegConfirm.Location = New System.Drawing.Point(12, 93)
        Me.grpRegConfirm.Name = "grpRegConfirm"
        Me.grpRegConfirm.Size = New System.Drawing.Size(549, 239)
        Me.grpRegConfirm.TabIndex = 11
        Me.grpRegConfirm.TabStop = False
        Me.grpRegConfirm.Text = "Registration Details"
        '
        'txtKey5
        '
        Me.txtKey5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey5.Location = New System.Drawing.Point(396, 98)
        Me.txtKey5.MaxLength = 5
        Me.txtKey5.Name = "txtKey5"
        Me.txtKey5.ReadOnly = True
        Me.txtKey5.Size = New System.Drawing.Size(56, 20)
        Me.txtKey5.TabIndex = 24
        Me.txtKey5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey4
        '
        Me.txtKey4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey4.Location = New System.Drawing.Point(334, 98)
        Me.txtKey4.MaxLength = 5
        Me.txtKey4.Name = "txtKey4"
        Me.txtKey4.ReadOnly = True
        Me.txtKey4.Size = New System.Drawing.Size(56, 20)
        Me.txtKey4.TabIndex = 23
        Me.txtKey4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey3
        '
        Me.txtKey3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey3.Location = New System.Drawing.Point(272, 98)
        Me.txtKey3.MaxLength = 5
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.ReadOnly = True
        Me.txtKey3.Size = New System.Drawing.Size(56, 20)
        Me.txtKey3.TabIndex = 22
        Me.txtKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey2
        '
        Me.txtKey2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey2.Location = New System.Drawing.Point(210, 98)
        Me.txtKey2.MaxLength = 5
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.ReadOnly = True
        Me.txtKey2.Size = New System.Drawing.Size(56, 20)
        Me.txtKey2.TabIndex = 21
        Me.txtKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtKey1
        '
        Me.txtKey1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey1.Location = New System.Drawing.Point(148, 98)
        Me.txtKey1.MaxLength = 5
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.ReadOnly = True
        Me.txtKey1.Size = New System.Drawing.Size(56, 20)
        Me.txtKey1.TabIndex = 20
        Me.txtKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(48, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Registration Key:"
        '
        'txtConfirm5
        '
        Me.txtConfirm5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtConfirm5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirm5.Location = New System.Drawing.Point(394, 125)
        Me.txtConfirm5.MaxLength = 5
        Me.txtConfirm5.Name = "txtConfirm5"
        Me.txtConfirm5.Size = New System.Drawing.Size(56, 21)
        Me.txtConfirm5.TabIndex = 18
        Me.txtConfirm5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfirm4
        '
        Me.txtConfirm4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtConfirm4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirm4.Location = New System.Drawing.Point(332, 125)
        Me.txtConfirm4.MaxLength = 5
        Me.txtConfirm4.Name = "txtConfirm4"
        Me.txtConfirm4.Size = New System.Drawing.Size(56, 21)
        Me.txtConfirm4.TabIndex = 17
        Me.txtConfirm4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfirm3
        '
        Me.txtConfirm3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtConfirm3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirm3.Location = New System.Drawing.Point(270, 125)
        Me.txtConfirm3.MaxLength = 5
        Me.txtConfirm3.Name = "txtConfirm3"
        Me.txtConfirm3.Size = New System.Drawing.Size(56, 21)
        Me.txtConfirm3.TabIndex = 16
        Me.txtConfirm3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfirm2
        '
        Me.txtConfirm2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtConfirm2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirm2.Location = New System.Drawing.Point(208, 125)
        Me.txtConfirm2.MaxLength = 5
        Me.txtConfirm2.Name = "txtConfirm2"
        Me.txtConfirm2.Size = New System.Drawing.Size(56, 21)
        Me.txtConfirm2.TabIndex = 15
        Me.txtConfirm2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConfirm1
        '
        Me.txtConfirm1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtConfirm1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirm1.Location = New System.Drawing.Point(146, 125)
        Me.txtConfirm1.MaxLength = 5
        Me.txtConfirm1.Name = "txtConfirm1"
        Me.txtConfirm1.Size = New System.Drawing.Size(56, 21)
        Me.txtConfirm1.TabIndex = 14
        Me.txtConfirm1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(46, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Confirmation Key:"
        '
        'Label11
        '
        Me.Label11.AllowDrop = True
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 26)
        Me.Label11.MaximumSize = New System.Drawing.Size(520, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(476, 26)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = My.MySettings.Default.sContactDetails
        '
        'grpInstallSQL
        '
        Me.grpInstallSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInstallSQL.Controls.Add(Me.txtSQLKey5)
        Me.grpInstallSQL.Controls.Add(Me.txtSQLKey4)
        Me.grpInstallSQL.Controls.Add(Me.txtSQLKey3)
        Me.grpInstallSQL.Controls.Add(Me.txtSQLKey2)
        Me.grpInstallSQL.Controls.Add(Me.txtSQLKey1)
        Me.grpInstallSQL.Controls.Add(Me.lblSQLProductKey)
        Me.grpInstallSQL.Controls.Add(Me.lblSQLInfo)
        Me.grpInstallSQL.Controls.Add(Me.rbtUpgradeExpress)
        Me.grpInstallSQL.Controls.Add(Me.rbtInstallStandard)
        Me.grpInstallSQL.Controls.Add(Me.rbtInstallExpress)
        Me.grpInstallSQL.Controls.Add(Me.Label12)
        Me.grpInstallSQL.Controls.Add(Me.RadioButton1)
        Me.grpInstallSQL.Location = New System.Drawing.Point(12, 93)
        Me.grpInstallSQL.Name = "grpInstallSQL"
        Me.grpInstallSQL.Size = New System.Drawing.Size(549, 239)
        Me.grpInstallSQL.TabIndex = 12
        Me.grpInstallSQL.TabStop = False
        Me.grpInstallSQL.Text = "Install Prerequisites"
        '
        'txtSQLKey5
        '
        Me.txtSQLKey5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLKey5.Location = New System.Drawing.Point(396, 155)
        Me.txtSQLKey5.MaxLength = 5
        Me.txtSQLKey5.Name = "txtSQLKey5"
        Me.txtSQLKey5.Size = New System.Drawing.Size(56, 21)
        Me.txtSQLKey5.TabIndex = 23
        Me.txtSQLKey5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSQLKey5.Visible = False
        '
        'txtSQLKey4
        '
        Me.txtSQLKey4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLKey4.Location = New System.Drawing.Point(334, 155)
        Me.txtSQLKey4.MaxLength = 5
        Me.txtSQLKey4.Name = "txtSQLKey4"
        Me.txtSQLKey4.Size = New System.Drawing.Size(56, 21)
        Me.txtSQLKey4.TabIndex = 22
        Me.txtSQLKey4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSQLKey4.Visible = False
        '
        'txtSQLKey3
        '
        Me.txtSQLKey3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLKey3.Location = New System.Drawing.Point(272, 155)
        Me.txtSQLKey3.MaxLength = 5
        Me.txtSQLKey3.Name = "txtSQLKey3"
        Me.txtSQLKey3.Size = New System.Drawing.Size(56, 21)
        Me.txtSQLKey3.TabIndex = 21
        Me.txtSQLKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSQLKey3.Visible = False
        '
        'txtSQLKey2
        '
        Me.txtSQLKey2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLKey2.Location = New System.Drawing.Point(210, 155)
        Me.txtSQLKey2.MaxLength = 5
        Me.txtSQLKey2.Name = "txtSQLKey2"
        Me.txtSQLKey2.Size = New System.Drawing.Size(56, 21)
        Me.txtSQLKey2.TabIndex = 20
        Me.txtSQLKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSQLKey2.Visible = False
        '
        'txtSQLKey1
        '
        Me.txtSQLKey1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSQLKey1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLKey1.Location = New System.Drawing.Point(148, 155)
        Me.txtSQLKey1.MaxLength = 5
        Me.txtSQLKey1.Name = "txtSQLKey1"
        Me.txtSQLKey1.Size = New System.Drawing.Size(56, 21)
        Me.txtSQLKey1.TabIndex = 19
        Me.txtSQLKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSQLKey1.Visible = False
        '
        'lblSQLProductKey
        '
        Me.lblSQLProductKey.AutoSize = True
        Me.lblSQLProductKey.Location = New System.Drawing.Point(17, 159)
        Me.lblSQLProductKey.Name = "lblSQLProductKey"
        Me.lblSQLProductKey.Size = New System.Drawing.Size(126, 13)
        Me.lblSQLProductKey.TabIndex = 6
        Me.lblSQLProductKey.Text = "SQL Server Product Key:"
        Me.lblSQLProductKey.Visible = False
        '
        'lblSQLInfo
        '
        Me.lblSQLInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSQLInfo.Location = New System.Drawing.Point(9, 186)
        Me.lblSQLInfo.Name = "lblSQLInfo"
        Me.lblSQLInfo.Size = New System.Drawing.Size(534, 45)
        Me.lblSQLInfo.TabIndex = 5
        Me.lblSQLInfo.Text = "Special information"
        '
        'rbtUpgradeExpress
        '
        Me.rbtUpgradeExpress.AutoSize = True
        Me.rbtUpgradeExpress.Enabled = False
        Me.rbtUpgradeExpress.Location = New System.Drawing.Point(25, 130)
        Me.rbtUpgradeExpress.Name = "rbtUpgradeExpress"
        Me.rbtUpgradeExpress.Size = New System.Drawing.Size(334, 17)
        Me.rbtUpgradeExpress.TabIndex = 4
        Me.rbtUpgradeExpress.Text = "Upgrade SQL Server Express 2005 to SQL Server Standard 2005"
        Me.rbtUpgradeExpress.UseVisualStyleBackColor = True
        Me.rbtUpgradeExpress.Visible = False
        '
        'rbtInstallStandard
        '
        Me.rbtInstallStandard.AutoSize = True
        Me.rbtInstallStandard.Location = New System.Drawing.Point(25, 96)
        Me.rbtInstallStandard.Name = "rbtInstallStandard"
        Me.rbtInstallStandard.Size = New System.Drawing.Size(454, 17)
        Me.rbtInstallStandard.TabIndex = 2
        Me.rbtInstallStandard.Text = "Setup the SAM database using SQL Server Standard / Enterprise 2005 ( Licensed Edi" & _
            "tion )"
        Me.rbtInstallStandard.UseVisualStyleBackColor = True
        '
        'rbtInstallExpress
        '
        Me.rbtInstallExpress.AutoSize = True
        Me.rbtInstallExpress.Location = New System.Drawing.Point(25, 78)
        Me.rbtInstallExpress.Name = "rbtInstallExpress"
        Me.rbtInstallExpress.Size = New System.Drawing.Size(368, 17)
        Me.rbtInstallExpress.TabIndex = 1
        Me.rbtInstallExpress.Text = "Setup the SAM database using SQL Server Express 2005 ( Free Edition )"
        Me.rbtInstallExpress.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AllowDrop = True
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 26)
        Me.Label12.MaximumSize = New System.Drawing.Size(520, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(513, 39)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = resources.GetString("Label12.Text")
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(25, 113)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(363, 17)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.Text = "Update a previous SAM database version or register a new License key"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AllowDrop = True
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 26)
        Me.Label9.MaximumSize = New System.Drawing.Size(520, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(417, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Please wait while the SAM Database Configuration Tool installs Microsoft SQL Ser" & _
            "ver..."
        '
        'grpInstallingSQL
        '
        Me.grpInstallingSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInstallingSQL.Controls.Add(Me.Label9)
        Me.grpInstallingSQL.Location = New System.Drawing.Point(12, 93)
        Me.grpInstallingSQL.Name = "grpInstallingSQL"
        Me.grpInstallingSQL.Size = New System.Drawing.Size(549, 239)
        Me.grpInstallingSQL.TabIndex = 13
        Me.grpInstallingSQL.TabStop = False
        Me.grpInstallingSQL.Text = "Installing"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "SQL Server Setup Location"
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'SkinUI1
        '
        Me.SkinUI1.Active = True
        Me.SkinUI1.Button = True
        Me.SkinUI1.Caption = True
        Me.SkinUI1.CheckBox = True
        Me.SkinUI1.ComboBox = True
        Me.SkinUI1.ContextMenu = True
        Me.SkinUI1.DisableTag = 999
        Me.SkinUI1.Edit = True
        Me.SkinUI1.GroupBox = True
        Me.SkinUI1.ImageList = Nothing
        Me.SkinUI1.MaiMenu = True
        Me.SkinUI1.Panel = True
        Me.SkinUI1.Progress = True
        Me.SkinUI1.RadioButton = True
        Me.SkinUI1.ScrollBar = True
        Me.SkinUI1.SkinFile = Nothing
        Me.SkinUI1.SkinSteam = Nothing
        Me.SkinUI1.Spin = True
        Me.SkinUI1.StatusBar = True
        Me.SkinUI1.SystemMenu = True
        Me.SkinUI1.TabControl = True
        Me.SkinUI1.Text = "Mycontrol1=edit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mycontrol2=edit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.SkinUI1.ToolBar = True
        Me.SkinUI1.TrackBar = True
        '
        'grpLogonDetails
        '
        Me.grpLogonDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLogonDetails.Controls.Add(Me.txtConfirmPassword)
        Me.grpLogonDetails.Controls.Add(Me.Label15)
        Me.grpLogonDetails.Controls.Add(Me.txtPassword)
        Me.grpLogonDetails.Controls.Add(Me.Label10)
        Me.grpLogonDetails.Controls.Add(Me.txtUserName)
        Me.grpLogonDetails.Controls.Add(Me.Label13)
        Me.grpLogonDetails.Controls.Add(Me.Label14)
        Me.grpLogonDetails.Location = New System.Drawing.Point(12, 93)
        Me.grpLogonDetails.Name = "grpLogonDetails"
        Me.grpLogonDetails.Size = New System.Drawing.Size(549, 239)
        Me.grpLogonDetails.TabIndex = 14
        Me.grpLogonDetails.TabStop = False
        Me.grpLogonDetails.Text = "Administrator Account"
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConfirmPassword.Location = New System.Drawing.Point(200, 126)
        Me.txtConfirmPassword.MaxLength = 20
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.Size = New System.Drawing.Size(170, 20)
        Me.txtConfirmPassword.TabIndex = 7
        Me.txtConfirmPassword.UseSystemPasswordChar = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(100, 129)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 13)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Confirm Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(200, 105)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(170, 20)
        Me.txtPassword.TabIndex = 5
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(138, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Password:"
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(200, 79)
        Me.txtUserName.MaxLength = 255
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(97, 20)
        Me.txtUserName.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(131, 82)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "User Name:"
        '
        'Label14
        '
        Me.Label14.AllowDrop = True
        Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 26)
        Me.Label14.MaximumSize = New System.Drawing.Size(520, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(517, 26)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = My.MySettings.Default.sUserAccount
        '
        'LicenseTableAdapter
        '
        Me.LicenseTableAdapter.ClearBeforeFill = True
        '
        'LANNELIA_SCMDataSet
        '
        Me.LANNELIA_SCMDataSet.DataSetName = "LANNELIA_SCMDataSet"
        Me.LANNELIA_SCMDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'optTrial
        '
        Me.optTrial.AutoSize = True
        Me.optTrial.Checked = True
        Me.optTrial.Location = New System.Drawing.Point(107, 139)
        Me.optTrial.Name = "optTrial"
        Me.optTrial.Size = New System.Drawing.Size(85, 17)
        Me.optTrial.TabIndex = 6
        Me.optTrial.TabStop = True
        Me.optTrial.Text = "Trial License"
        Me.optTrial.UseVisualStyleBackColor = True
        '
        'optRegistered
        '
        Me.optRegistered.AutoSize = True
        Me.optRegistered.Location = New System.Drawing.Point(107, 162)
        Me.optRegistered.Name = "optRegistered"
        Me.optRegistered.Size = New System.Drawing.Size(116, 17)
        Me.optRegistered.TabIndex = 7
        Me.optRegistered.Text = "Registered License"
        Me.optRegistered.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 365)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.grpRegDetails)
        Me.Controls.Add(Me.grpInstallSQL)
        Me.Controls.Add(Me.grpLogonDetails)
        Me.Controls.Add(Me.grpStep3)
        Me.Controls.Add(Me.grpStep2)
        Me.Controls.Add(Me.grpStep1)
        Me.Controls.Add(Me.grpInstallingSQL)
        Me.Controls.Add(Me.grpRegConfirm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SAM Install and Configuration"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpStep1.ResumeLayout(False)
        Me.grpStep1.PerformLayout()
        Me.grpStep2.ResumeLayout(False)
        Me.grpStep2.PerformLayout()
        Me.grpProgress.ResumeLayout(False)
        Me.grpStep3.ResumeLayout(False)
        Me.grpStep3.PerformLayout()
        Me.grpRegDetails.ResumeLayout(False)
        Me.grpRegDetails.PerformLayout()
        Me.grpRegConfirm.ResumeLayout(False)
        Me.grpRegConfirm.PerformLayout()
        Me.grpInstallSQL.ResumeLayout(False)
        Me.grpInstallSQL.PerformLayout()
        Me.grpInstallingSQL.ResumeLayout(False)
        Me.grpInstallingSQL.PerformLayout()
        Me.grpLogonDetails.ResumeLayout(False)
        Me.grpLogonDetails.PerformLayout()
        CType(Me.LANNELIA_SCMDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents grpStep1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpStep2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpStep3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpProgress As System.Windows.Forms.GroupBox
    Friend WithEvents ctlProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents grpRegDetails As System.Windows.Forms.GroupBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpRegConfirm As System.Windows.Forms.GroupBox
    Friend WithEvents txtConfirm5 As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirm3 As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirm2 As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirm1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtKey5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LicenseTableAdapter As SAMDBConfig.LANNELIA_SCMDataSetTableAdapters.LicenseTableAdapter
    Friend WithEvents LANNELIA_SCMDataSet As SAMDBConfig.LANNELIA_SCMDataSet
    Friend WithEvents grpInstallSQL As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rbtInstallStandard As System.Windows.Forms.RadioButton
    Friend WithEvents rbtInstallExpress As System.Windows.Forms.RadioButton
    Friend WithEvents rbtUpgradeExpress As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grpInstallingSQL As System.Windows.Forms.GroupBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblSQLInfo As System.Windows.Forms.Label
    Friend WithEvents txtSQLKey5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLKey4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLKey1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLProductKey As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SkinUI1 As DotNetSkin.SkinUI
    Friend WithEvents grpLogonDetails As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtConfirmPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents optRegistered As System.Windows.Forms.RadioButton
    Friend WithEvents optTrial As System.Windows.Forms.RadioButton

End Class
