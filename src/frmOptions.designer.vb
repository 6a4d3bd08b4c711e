Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.lblOptionName = New System.Windows.Forms.Label()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblRG900Power = New System.Windows.Forms.Label()
        Me.txtRFIDPower = New System.Windows.Forms.TextBox()
        Me.lblRG900PowerUoM = New System.Windows.Forms.Label()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.lblRG900Status = New System.Windows.Forms.Label()
        Me.lblRG900Info = New System.Windows.Forms.Label()
        Me.lblCurrentPassword = New System.Windows.Forms.Label()
        Me.txtCurrentPassword = New System.Windows.Forms.TextBox()
        Me.lblNewPassword1 = New System.Windows.Forms.Label()
        Me.txtNewPassword1 = New System.Windows.Forms.TextBox()
        Me.lblNewPassword2 = New System.Windows.Forms.Label()
        Me.txtNewPassword2 = New System.Windows.Forms.TextBox()
        Me.btnSetNewPassword = New System.Windows.Forms.Button()
        Me.chkEnableEmailNotifications = New System.Windows.Forms.CheckBox()
        Me.lblSMTPServerName = New System.Windows.Forms.Label()
        Me.txtSMTPServerName = New System.Windows.Forms.TextBox()
        Me.lblFromAdrs = New System.Windows.Forms.Label()
        Me.txtFromAddress = New System.Windows.Forms.TextBox()
        Me.lblToAddress = New System.Windows.Forms.Label()
        Me.txtToAddress = New System.Windows.Forms.TextBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.btnSendTestEmail = New System.Windows.Forms.Button()
        Me.tbcPanels = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.lblHostIPAdrs = New System.Windows.Forms.Label()
        Me.txtCoreEndpointName = New System.Windows.Forms.TextBox()
        Me.txtStationName = New System.Windows.Forms.TextBox()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.cbUMILabels = New System.Windows.Forms.CheckBox()
        Me.nudScanTime = New DevExpress.XtraEditors.SpinEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDownActivityTimeout = New System.Windows.Forms.Button()
        Me.btnUpActivityTimeout = New System.Windows.Forms.Button()
        Me.tabRG900 = New System.Windows.Forms.TabPage()
        Me.lblRG900SerialNumber = New System.Windows.Forms.Label()
        Me.cboRG900SerialNumber = New System.Windows.Forms.ComboBox()
        Me.tabSecurity = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtPassword2Current = New System.Windows.Forms.TextBox()
        Me.txtPassword2New1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPassword2New2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSetNewPassword2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabDatabase = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtSnapshotTableName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlSnapshotSQLLogin = New System.Windows.Forms.Panel()
        Me.txtSnapshotSQLUser = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSnapshotSQLPassword = New System.Windows.Forms.TextBox()
        Me.btnSnapshotTestSqlConnectionString = New System.Windows.Forms.Button()
        Me.cbSnapshotUseSQLLogin = New System.Windows.Forms.CheckBox()
        Me.txtSnapshotInitialCatalog = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSnapShotSQLDataSource = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabEmailNotification = New System.Windows.Forms.TabPage()
        Me.tabZebra = New System.Windows.Forms.TabPage()
        Me.btnPrinterPing = New System.Windows.Forms.Button()
        Me.txtZebraPrinterIPAddress = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tabTagData = New System.Windows.Forms.TabPage()
        Me.btnExpProcCode = New System.Windows.Forms.Button()
        Me.txtMfrCode = New System.Windows.Forms.TextBox()
        Me.txtStationId = New System.Windows.Forms.TextBox()
        Me.txtPlantCode = New System.Windows.Forms.TextBox()
        Me.lblStationId = New System.Windows.Forms.Label()
        Me.lblPlantCode = New System.Windows.Forms.Label()
        Me.lblMfrCode = New System.Windows.Forms.Label()
        Me.cboFilterValue = New System.Windows.Forms.ComboBox()
        Me.lblFilterValue = New System.Windows.Forms.Label()
        Me.tabShifts = New System.Windows.Forms.TabPage()
        Me.lblShift1StartTime = New System.Windows.Forms.Label()
        Me.dtpShift1StartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblShift2StartTime = New System.Windows.Forms.Label()
        Me.dtpShift2StartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblShift3StartTime = New System.Windows.Forms.Label()
        Me.dtpShift3StartTime = New System.Windows.Forms.DateTimePicker()
        Me.tlpMenu = New System.Windows.Forms.TableLayoutPanel()
        Me.btnShifts = New System.Windows.Forms.Button()
        Me.btnSecurity = New System.Windows.Forms.Button()
        Me.btnZebra = New System.Windows.Forms.Button()
        Me.btnDatabase = New System.Windows.Forms.Button()
        Me.btnTagData = New System.Windows.Forms.Button()
        Me.btnRG900 = New System.Windows.Forms.Button()
        Me.btnGeneral = New System.Windows.Forms.Button()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WhiteWoodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StainedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FinishedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GlazedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertPanelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.llbConfigFileName = New System.Windows.Forms.LinkLabel()
        Me.gbPrinterModel = New System.Windows.Forms.GroupBox()
        Me.optZT410 = New System.Windows.Forms.RadioButton()
        Me.optZT411 = New System.Windows.Forms.RadioButton()
        Me.tbcPanels.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        CType(Me.nudScanTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRG900.SuspendLayout()
        Me.tabSecurity.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabDatabase.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlSnapshotSQLLogin.SuspendLayout()
        Me.tabEmailNotification.SuspendLayout()
        Me.tabZebra.SuspendLayout()
        Me.tabTagData.SuspendLayout()
        Me.tabShifts.SuspendLayout()
        Me.tlpMenu.SuspendLayout()
        Me.cmsMenu.SuspendLayout()
        Me.gbPrinterModel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOptionName
        '
        Me.lblOptionName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOptionName.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblOptionName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOptionName.Location = New System.Drawing.Point(197, 12)
        Me.lblOptionName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblOptionName.Name = "lblOptionName"
        Me.lblOptionName.Size = New System.Drawing.Size(568, 24)
        Me.lblOptionName.TabIndex = 1
        Me.lblOptionName.Text = "Option Name"
        '
        'lblSeparator
        '
        Me.lblSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeparator.Location = New System.Drawing.Point(197, 413)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(567, 2)
        Me.lblSeparator.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(544, 429)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(99, 41)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(665, 429)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 41)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblRG900Power
        '
        Me.lblRG900Power.AutoSize = True
        Me.lblRG900Power.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRG900Power.Location = New System.Drawing.Point(136, 71)
        Me.lblRG900Power.Name = "lblRG900Power"
        Me.lblRG900Power.Size = New System.Drawing.Size(69, 24)
        Me.lblRG900Power.TabIndex = 2
        Me.lblRG900Power.Text = "Power:"
        '
        'txtRFIDPower
        '
        Me.txtRFIDPower.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRFIDPower.Location = New System.Drawing.Point(211, 68)
        Me.txtRFIDPower.Name = "txtRFIDPower"
        Me.txtRFIDPower.Size = New System.Drawing.Size(57, 29)
        Me.txtRFIDPower.TabIndex = 6
        '
        'lblRG900PowerUoM
        '
        Me.lblRG900PowerUoM.AutoSize = True
        Me.lblRG900PowerUoM.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRG900PowerUoM.Location = New System.Drawing.Point(274, 71)
        Me.lblRG900PowerUoM.Name = "lblRG900PowerUoM"
        Me.lblRG900PowerUoM.Size = New System.Drawing.Size(49, 24)
        Me.lblRG900PowerUoM.TabIndex = 7
        Me.lblRG900PowerUoM.Text = "dBm"
        '
        'btnTestConnection
        '
        Me.btnTestConnection.Location = New System.Drawing.Point(170, 178)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(107, 23)
        Me.btnTestConnection.TabIndex = 4
        Me.btnTestConnection.Text = "Test Connection"
        Me.btnTestConnection.UseVisualStyleBackColor = True
        '
        'lblRG900Status
        '
        Me.lblRG900Status.AutoSize = True
        Me.lblRG900Status.Location = New System.Drawing.Point(95, 214)
        Me.lblRG900Status.Name = "lblRG900Status"
        Me.lblRG900Status.Size = New System.Drawing.Size(49, 13)
        Me.lblRG900Status.TabIndex = 5
        Me.lblRG900Status.Text = "Status:"
        '
        'lblRG900Info
        '
        Me.lblRG900Info.Location = New System.Drawing.Point(95, 238)
        Me.lblRG900Info.Name = "lblRG900Info"
        Me.lblRG900Info.Size = New System.Drawing.Size(327, 108)
        Me.lblRG900Info.TabIndex = 6
        Me.lblRG900Info.Text = "Info"
        '
        'lblCurrentPassword
        '
        Me.lblCurrentPassword.AutoSize = True
        Me.lblCurrentPassword.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentPassword.Location = New System.Drawing.Point(83, 28)
        Me.lblCurrentPassword.Name = "lblCurrentPassword"
        Me.lblCurrentPassword.Size = New System.Drawing.Size(139, 20)
        Me.lblCurrentPassword.TabIndex = 0
        Me.lblCurrentPassword.Text = "Current Password:"
        '
        'txtCurrentPassword
        '
        Me.txtCurrentPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentPassword.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentPassword.Location = New System.Drawing.Point(228, 23)
        Me.txtCurrentPassword.Name = "txtCurrentPassword"
        Me.txtCurrentPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtCurrentPassword.Size = New System.Drawing.Size(218, 29)
        Me.txtCurrentPassword.TabIndex = 4
        '
        'lblNewPassword1
        '
        Me.lblNewPassword1.AutoSize = True
        Me.lblNewPassword1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewPassword1.Location = New System.Drawing.Point(105, 62)
        Me.lblNewPassword1.Name = "lblNewPassword1"
        Me.lblNewPassword1.Size = New System.Drawing.Size(117, 20)
        Me.lblNewPassword1.TabIndex = 2
        Me.lblNewPassword1.Text = "New Password:"
        '
        'txtNewPassword1
        '
        Me.txtNewPassword1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword1.Location = New System.Drawing.Point(228, 57)
        Me.txtNewPassword1.Name = "txtNewPassword1"
        Me.txtNewPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtNewPassword1.Size = New System.Drawing.Size(218, 29)
        Me.txtNewPassword1.TabIndex = 5
        '
        'lblNewPassword2
        '
        Me.lblNewPassword2.AutoSize = True
        Me.lblNewPassword2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewPassword2.Location = New System.Drawing.Point(38, 98)
        Me.lblNewPassword2.Name = "lblNewPassword2"
        Me.lblNewPassword2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNewPassword2.Size = New System.Drawing.Size(184, 20)
        Me.lblNewPassword2.TabIndex = 4
        Me.lblNewPassword2.Text = "New Password Again:"
        '
        'txtNewPassword2
        '
        Me.txtNewPassword2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword2.Location = New System.Drawing.Point(228, 93)
        Me.txtNewPassword2.Name = "txtNewPassword2"
        Me.txtNewPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtNewPassword2.Size = New System.Drawing.Size(218, 29)
        Me.txtNewPassword2.TabIndex = 6
        '
        'btnSetNewPassword
        '
        Me.btnSetNewPassword.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetNewPassword.Location = New System.Drawing.Point(228, 129)
        Me.btnSetNewPassword.Name = "btnSetNewPassword"
        Me.btnSetNewPassword.Size = New System.Drawing.Size(196, 37)
        Me.btnSetNewPassword.TabIndex = 0
        Me.btnSetNewPassword.Text = "Set New Password"
        Me.btnSetNewPassword.UseVisualStyleBackColor = True
        '
        'chkEnableEmailNotifications
        '
        Me.chkEnableEmailNotifications.AutoSize = True
        Me.chkEnableEmailNotifications.Location = New System.Drawing.Point(12, 18)
        Me.chkEnableEmailNotifications.Name = "chkEnableEmailNotifications"
        Me.chkEnableEmailNotifications.Size = New System.Drawing.Size(151, 17)
        Me.chkEnableEmailNotifications.TabIndex = 0
        Me.chkEnableEmailNotifications.Text = "Enable Email Notifications"
        Me.chkEnableEmailNotifications.UseVisualStyleBackColor = True
        '
        'lblSMTPServerName
        '
        Me.lblSMTPServerName.AutoSize = True
        Me.lblSMTPServerName.Location = New System.Drawing.Point(28, 45)
        Me.lblSMTPServerName.Name = "lblSMTPServerName"
        Me.lblSMTPServerName.Size = New System.Drawing.Size(102, 13)
        Me.lblSMTPServerName.TabIndex = 1
        Me.lblSMTPServerName.Text = "SMTP Server Name"
        '
        'txtSMTPServerName
        '
        Me.txtSMTPServerName.Location = New System.Drawing.Point(31, 63)
        Me.txtSMTPServerName.Name = "txtSMTPServerName"
        Me.txtSMTPServerName.Size = New System.Drawing.Size(316, 20)
        Me.txtSMTPServerName.TabIndex = 2
        '
        'lblFromAdrs
        '
        Me.lblFromAdrs.AutoSize = True
        Me.lblFromAdrs.Location = New System.Drawing.Point(28, 89)
        Me.lblFromAdrs.Name = "lblFromAdrs"
        Me.lblFromAdrs.Size = New System.Drawing.Size(74, 13)
        Me.lblFromAdrs.TabIndex = 3
        Me.lblFromAdrs.Text = "From Address"
        '
        'txtFromAddress
        '
        Me.txtFromAddress.Location = New System.Drawing.Point(31, 107)
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.txtFromAddress.Size = New System.Drawing.Size(316, 20)
        Me.txtFromAddress.TabIndex = 4
        '
        'lblToAddress
        '
        Me.lblToAddress.AutoSize = True
        Me.lblToAddress.Location = New System.Drawing.Point(28, 133)
        Me.lblToAddress.Name = "lblToAddress"
        Me.lblToAddress.Size = New System.Drawing.Size(64, 13)
        Me.lblToAddress.TabIndex = 5
        Me.lblToAddress.Text = "To Address"
        '
        'txtToAddress
        '
        Me.txtToAddress.Location = New System.Drawing.Point(31, 151)
        Me.txtToAddress.Name = "txtToAddress"
        Me.txtToAddress.Size = New System.Drawing.Size(316, 20)
        Me.txtToAddress.TabIndex = 6
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Location = New System.Drawing.Point(28, 177)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(46, 13)
        Me.lblSubject.TabIndex = 7
        Me.lblSubject.Text = "Subject"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(31, 195)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(316, 20)
        Me.txtSubject.TabIndex = 8
        '
        'btnSendTestEmail
        '
        Me.btnSendTestEmail.Location = New System.Drawing.Point(31, 230)
        Me.btnSendTestEmail.Name = "btnSendTestEmail"
        Me.btnSendTestEmail.Size = New System.Drawing.Size(107, 23)
        Me.btnSendTestEmail.TabIndex = 9
        Me.btnSendTestEmail.Text = "Send Test Email"
        Me.btnSendTestEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSendTestEmail.UseVisualStyleBackColor = True
        '
        'tbcPanels
        '
        Me.tbcPanels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcPanels.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tbcPanels.Controls.Add(Me.tabGeneral)
        Me.tbcPanels.Controls.Add(Me.tabRG900)
        Me.tbcPanels.Controls.Add(Me.tabSecurity)
        Me.tbcPanels.Controls.Add(Me.tabDatabase)
        Me.tbcPanels.Controls.Add(Me.tabEmailNotification)
        Me.tbcPanels.Controls.Add(Me.tabZebra)
        Me.tbcPanels.Controls.Add(Me.tabTagData)
        Me.tbcPanels.Controls.Add(Me.tabShifts)
        Me.tbcPanels.ItemSize = New System.Drawing.Size(0, 1)
        Me.tbcPanels.Location = New System.Drawing.Point(193, 42)
        Me.tbcPanels.Name = "tbcPanels"
        Me.tbcPanels.SelectedIndex = 0
        Me.tbcPanels.Size = New System.Drawing.Size(572, 368)
        Me.tbcPanels.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcPanels.TabIndex = 4
        Me.tbcPanels.TabStop = False
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.gbPrinterModel)
        Me.tabGeneral.Controls.Add(Me.lblHostIPAdrs)
        Me.tabGeneral.Controls.Add(Me.txtCoreEndpointName)
        Me.tabGeneral.Controls.Add(Me.txtStationName)
        Me.tabGeneral.Controls.Add(Me.lblStationName)
        Me.tabGeneral.Controls.Add(Me.cbUMILabels)
        Me.tabGeneral.Controls.Add(Me.nudScanTime)
        Me.tabGeneral.Controls.Add(Me.Label1)
        Me.tabGeneral.Controls.Add(Me.btnDownActivityTimeout)
        Me.tabGeneral.Controls.Add(Me.btnUpActivityTimeout)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 5)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(564, 359)
        Me.tabGeneral.TabIndex = 2
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'lblHostIPAdrs
        '
        Me.lblHostIPAdrs.AutoSize = True
        Me.lblHostIPAdrs.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHostIPAdrs.Location = New System.Drawing.Point(17, 9)
        Me.lblHostIPAdrs.Name = "lblHostIPAdrs"
        Me.lblHostIPAdrs.Size = New System.Drawing.Size(193, 24)
        Me.lblHostIPAdrs.TabIndex = 104
        Me.lblHostIPAdrs.Text = "Core Endpoint Name"
        '
        'txtCoreEndpointName
        '
        Me.txtCoreEndpointName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCoreEndpointName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoreEndpointName.Location = New System.Drawing.Point(216, 9)
        Me.txtCoreEndpointName.Name = "txtCoreEndpointName"
        Me.txtCoreEndpointName.Size = New System.Drawing.Size(224, 29)
        Me.txtCoreEndpointName.TabIndex = 105
        Me.txtCoreEndpointName.Text = "CES"
        '
        'txtStationName
        '
        Me.txtStationName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStationName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStationName.Location = New System.Drawing.Point(216, 44)
        Me.txtStationName.Name = "txtStationName"
        Me.txtStationName.Size = New System.Drawing.Size(287, 29)
        Me.txtStationName.TabIndex = 107
        '
        'lblStationName
        '
        Me.lblStationName.AutoSize = True
        Me.lblStationName.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationName.Location = New System.Drawing.Point(83, 47)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.Size = New System.Drawing.Size(127, 24)
        Me.lblStationName.TabIndex = 106
        Me.lblStationName.Text = "Station Name"
        '
        'cbUMILabels
        '
        Me.cbUMILabels.AutoSize = True
        Me.cbUMILabels.Location = New System.Drawing.Point(6, 336)
        Me.cbUMILabels.Name = "cbUMILabels"
        Me.cbUMILabels.Size = New System.Drawing.Size(140, 17)
        Me.cbUMILabels.TabIndex = 100
        Me.cbUMILabels.Text = "Print Labels in U.M.I. Form"
        Me.cbUMILabels.UseVisualStyleBackColor = True
        '
        'nudScanTime
        '
        Me.nudScanTime.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudScanTime.Location = New System.Drawing.Point(389, 270)
        Me.nudScanTime.Name = "nudScanTime"
        Me.nudScanTime.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.nudScanTime.Properties.Appearance.Options.UseFont = True
        Me.nudScanTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.nudScanTime.Properties.DisplayFormat.FormatString = "##.#"
        Me.nudScanTime.Properties.IsFloatValue = False
        Me.nudScanTime.Properties.Mask.EditMask = "##"
        Me.nudScanTime.Properties.MaxValue = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.nudScanTime.Properties.MinValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudScanTime.Size = New System.Drawing.Size(100, 32)
        Me.nudScanTime.TabIndex = 3
        Me.nudScanTime.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(343, 233)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 24)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Batch Scan Timeout"
        Me.Label1.Visible = False
        '
        'btnDownActivityTimeout
        '
        Me.btnDownActivityTimeout.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownActivityTimeout.Image = My.Resources.Resources.navigate_down
        Me.btnDownActivityTimeout.Location = New System.Drawing.Point(332, 263)
        Me.btnDownActivityTimeout.Name = "btnDownActivityTimeout"
        Me.btnDownActivityTimeout.Size = New System.Drawing.Size(51, 47)
        Me.btnDownActivityTimeout.TabIndex = 4
        Me.btnDownActivityTimeout.TabStop = False
        Me.btnDownActivityTimeout.Visible = False
        '
        'btnUpActivityTimeout
        '
        Me.btnUpActivityTimeout.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpActivityTimeout.Image = CType(resources.GetObject("btnUpActivityTimeout.Image"), System.Drawing.Image)
        Me.btnUpActivityTimeout.Location = New System.Drawing.Point(495, 263)
        Me.btnUpActivityTimeout.Name = "btnUpActivityTimeout"
        Me.btnUpActivityTimeout.Size = New System.Drawing.Size(51, 47)
        Me.btnUpActivityTimeout.TabIndex = 5
        Me.btnUpActivityTimeout.TabStop = False
        Me.btnUpActivityTimeout.Visible = False
        '
        'tabRG900
        '
        Me.tabRG900.Controls.Add(Me.lblRG900SerialNumber)
        Me.tabRG900.Controls.Add(Me.cboRG900SerialNumber)
        Me.tabRG900.Controls.Add(Me.lblRG900Power)
        Me.tabRG900.Controls.Add(Me.txtRFIDPower)
        Me.tabRG900.Controls.Add(Me.lblRG900PowerUoM)
        Me.tabRG900.Controls.Add(Me.btnTestConnection)
        Me.tabRG900.Controls.Add(Me.lblRG900Status)
        Me.tabRG900.Controls.Add(Me.lblRG900Info)
        Me.tabRG900.Location = New System.Drawing.Point(4, 5)
        Me.tabRG900.Name = "tabRG900"
        Me.tabRG900.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRG900.Size = New System.Drawing.Size(564, 359)
        Me.tabRG900.TabIndex = 4
        Me.tabRG900.Text = "RG900"
        Me.tabRG900.UseVisualStyleBackColor = True
        '
        'lblRG900SerialNumber
        '
        Me.lblRG900SerialNumber.AutoSize = True
        Me.lblRG900SerialNumber.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRG900SerialNumber.Location = New System.Drawing.Point(92, 24)
        Me.lblRG900SerialNumber.Name = "lblRG900SerialNumber"
        Me.lblRG900SerialNumber.Size = New System.Drawing.Size(92, 24)
        Me.lblRG900SerialNumber.TabIndex = 8
        Me.lblRG900SerialNumber.Text = "Serial No:"
        '
        'cboRG900SerialNumber
        '
        Me.cboRG900SerialNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRG900SerialNumber.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRG900SerialNumber.FormattingEnabled = True
        Me.cboRG900SerialNumber.Location = New System.Drawing.Point(190, 21)
        Me.cboRG900SerialNumber.Name = "cboRG900SerialNumber"
        Me.cboRG900SerialNumber.Size = New System.Drawing.Size(155, 32)
        Me.cboRG900SerialNumber.TabIndex = 9
        '
        'tabSecurity
        '
        Me.tabSecurity.Controls.Add(Me.GroupBox1)
        Me.tabSecurity.Controls.Add(Me.GroupBox2)
        Me.tabSecurity.Location = New System.Drawing.Point(4, 5)
        Me.tabSecurity.Name = "tabSecurity"
        Me.tabSecurity.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSecurity.Size = New System.Drawing.Size(564, 359)
        Me.tabSecurity.TabIndex = 1
        Me.tabSecurity.Text = "Security"
        Me.tabSecurity.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCurrentPassword)
        Me.GroupBox1.Controls.Add(Me.btnSetNewPassword)
        Me.GroupBox1.Controls.Add(Me.txtNewPassword2)
        Me.GroupBox1.Controls.Add(Me.lblNewPassword2)
        Me.GroupBox1.Controls.Add(Me.txtNewPassword1)
        Me.GroupBox1.Controls.Add(Me.lblNewPassword1)
        Me.GroupBox1.Controls.Add(Me.txtCurrentPassword)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(461, 173)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Change Password"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPassword2Current)
        Me.GroupBox2.Controls.Add(Me.txtPassword2New1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtPassword2New2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnSetNewPassword2)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 182)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(461, 178)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Change Password 2"
        Me.GroupBox2.Visible = False
        '
        'txtPassword2Current
        '
        Me.txtPassword2Current.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2Current.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2Current.Location = New System.Drawing.Point(225, 28)
        Me.txtPassword2Current.Name = "txtPassword2Current"
        Me.txtPassword2Current.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword2Current.Size = New System.Drawing.Size(218, 29)
        Me.txtPassword2Current.TabIndex = 0
        '
        'txtPassword2New1
        '
        Me.txtPassword2New1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2New1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2New1.Location = New System.Drawing.Point(225, 62)
        Me.txtPassword2New1.Name = "txtPassword2New1"
        Me.txtPassword2New1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword2New1.Size = New System.Drawing.Size(218, 29)
        Me.txtPassword2New1.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 20)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Current Password:"
        '
        'txtPassword2New2
        '
        Me.txtPassword2New2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword2New2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2New2.Location = New System.Drawing.Point(225, 98)
        Me.txtPassword2New2.Name = "txtPassword2New2"
        Me.txtPassword2New2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword2New2.Size = New System.Drawing.Size(218, 29)
        Me.txtPassword2New2.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(35, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(184, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "New Password Again:"
        '
        'btnSetNewPassword2
        '
        Me.btnSetNewPassword2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetNewPassword2.Location = New System.Drawing.Point(225, 134)
        Me.btnSetNewPassword2.Name = "btnSetNewPassword2"
        Me.btnSetNewPassword2.Size = New System.Drawing.Size(196, 37)
        Me.btnSetNewPassword2.TabIndex = 4
        Me.btnSetNewPassword2.Text = "Set New Password"
        Me.btnSetNewPassword2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(102, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 20)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "New Password:"
        '
        'tabDatabase
        '
        Me.tabDatabase.Controls.Add(Me.GroupBox4)
        Me.tabDatabase.Location = New System.Drawing.Point(4, 5)
        Me.tabDatabase.Name = "tabDatabase"
        Me.tabDatabase.Size = New System.Drawing.Size(564, 359)
        Me.tabDatabase.TabIndex = 5
        Me.tabDatabase.Text = "Database"
        Me.tabDatabase.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtSnapshotTableName)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.pnlSnapshotSQLLogin)
        Me.GroupBox4.Controls.Add(Me.btnSnapshotTestSqlConnectionString)
        Me.GroupBox4.Controls.Add(Me.cbSnapshotUseSQLLogin)
        Me.GroupBox4.Controls.Add(Me.txtSnapshotInitialCatalog)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txtSnapShotSQLDataSource)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(502, 137)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Database "
        '
        'txtSnapshotTableName
        '
        Me.txtSnapshotTableName.Location = New System.Drawing.Point(85, 75)
        Me.txtSnapshotTableName.Name = "txtSnapshotTableName"
        Me.txtSnapshotTableName.Size = New System.Drawing.Size(178, 20)
        Me.txtSnapshotTableName.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Table Name:"
        '
        'pnlSnapshotSQLLogin
        '
        Me.pnlSnapshotSQLLogin.Controls.Add(Me.txtSnapshotSQLUser)
        Me.pnlSnapshotSQLLogin.Controls.Add(Me.Label11)
        Me.pnlSnapshotSQLLogin.Controls.Add(Me.Label12)
        Me.pnlSnapshotSQLLogin.Controls.Add(Me.txtSnapshotSQLPassword)
        Me.pnlSnapshotSQLLogin.Location = New System.Drawing.Point(269, 42)
        Me.pnlSnapshotSQLLogin.Name = "pnlSnapshotSQLLogin"
        Me.pnlSnapshotSQLLogin.Size = New System.Drawing.Size(228, 60)
        Me.pnlSnapshotSQLLogin.TabIndex = 10
        '
        'txtSnapshotSQLUser
        '
        Me.txtSnapshotSQLUser.Location = New System.Drawing.Point(65, 3)
        Me.txtSnapshotSQLUser.Name = "txtSnapshotSQLUser"
        Me.txtSnapshotSQLUser.Size = New System.Drawing.Size(157, 20)
        Me.txtSnapshotSQLUser.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "User ID:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Password:"
        '
        'txtSnapshotSQLPassword
        '
        Me.txtSnapshotSQLPassword.Location = New System.Drawing.Point(65, 33)
        Me.txtSnapshotSQLPassword.Name = "txtSnapshotSQLPassword"
        Me.txtSnapshotSQLPassword.Size = New System.Drawing.Size(157, 20)
        Me.txtSnapshotSQLPassword.TabIndex = 7
        Me.txtSnapshotSQLPassword.UseSystemPasswordChar = True
        '
        'btnSnapshotTestSqlConnectionString
        '
        Me.btnSnapshotTestSqlConnectionString.Location = New System.Drawing.Point(6, 108)
        Me.btnSnapshotTestSqlConnectionString.Name = "btnSnapshotTestSqlConnectionString"
        Me.btnSnapshotTestSqlConnectionString.Size = New System.Drawing.Size(148, 23)
        Me.btnSnapshotTestSqlConnectionString.TabIndex = 9
        Me.btnSnapshotTestSqlConnectionString.Text = "Test Connection String"
        Me.btnSnapshotTestSqlConnectionString.UseVisualStyleBackColor = True
        '
        'cbSnapshotUseSQLLogin
        '
        Me.cbSnapshotUseSQLLogin.AutoSize = True
        Me.cbSnapshotUseSQLLogin.Location = New System.Drawing.Point(269, 19)
        Me.cbSnapshotUseSQLLogin.Name = "cbSnapshotUseSQLLogin"
        Me.cbSnapshotUseSQLLogin.Size = New System.Drawing.Size(98, 17)
        Me.cbSnapshotUseSQLLogin.TabIndex = 8
        Me.cbSnapshotUseSQLLogin.Text = "Use SQL Login"
        Me.cbSnapshotUseSQLLogin.UseVisualStyleBackColor = True
        '
        'txtSnapshotInitialCatalog
        '
        Me.txtSnapshotInitialCatalog.Location = New System.Drawing.Point(85, 49)
        Me.txtSnapshotInitialCatalog.Name = "txtSnapshotInitialCatalog"
        Me.txtSnapshotInitialCatalog.Size = New System.Drawing.Size(178, 20)
        Me.txtSnapshotInitialCatalog.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Initial Catalog:"
        '
        'txtSnapShotSQLDataSource
        '
        Me.txtSnapShotSQLDataSource.Location = New System.Drawing.Point(85, 23)
        Me.txtSnapShotSQLDataSource.Name = "txtSnapShotSQLDataSource"
        Me.txtSnapShotSQLDataSource.Size = New System.Drawing.Size(178, 20)
        Me.txtSnapShotSQLDataSource.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Data Source:"
        '
        'tabEmailNotification
        '
        Me.tabEmailNotification.Controls.Add(Me.chkEnableEmailNotifications)
        Me.tabEmailNotification.Controls.Add(Me.lblSMTPServerName)
        Me.tabEmailNotification.Controls.Add(Me.txtSMTPServerName)
        Me.tabEmailNotification.Controls.Add(Me.lblFromAdrs)
        Me.tabEmailNotification.Controls.Add(Me.txtFromAddress)
        Me.tabEmailNotification.Controls.Add(Me.lblToAddress)
        Me.tabEmailNotification.Controls.Add(Me.txtToAddress)
        Me.tabEmailNotification.Controls.Add(Me.lblSubject)
        Me.tabEmailNotification.Controls.Add(Me.txtSubject)
        Me.tabEmailNotification.Controls.Add(Me.btnSendTestEmail)
        Me.tabEmailNotification.Location = New System.Drawing.Point(4, 5)
        Me.tabEmailNotification.Name = "tabEmailNotification"
        Me.tabEmailNotification.Size = New System.Drawing.Size(564, 359)
        Me.tabEmailNotification.TabIndex = 6
        Me.tabEmailNotification.Text = "Email Notification"
        Me.tabEmailNotification.UseVisualStyleBackColor = True
        '
        'tabZebra
        '
        Me.tabZebra.Controls.Add(Me.btnPrinterPing)
        Me.tabZebra.Controls.Add(Me.txtZebraPrinterIPAddress)
        Me.tabZebra.Controls.Add(Me.Label8)
        Me.tabZebra.Location = New System.Drawing.Point(4, 5)
        Me.tabZebra.Name = "tabZebra"
        Me.tabZebra.Padding = New System.Windows.Forms.Padding(3)
        Me.tabZebra.Size = New System.Drawing.Size(564, 359)
        Me.tabZebra.TabIndex = 7
        Me.tabZebra.Text = "Zebra"
        Me.tabZebra.UseVisualStyleBackColor = True
        '
        'btnPrinterPing
        '
        Me.btnPrinterPing.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrinterPing.Location = New System.Drawing.Point(256, 176)
        Me.btnPrinterPing.Name = "btnPrinterPing"
        Me.btnPrinterPing.Size = New System.Drawing.Size(104, 41)
        Me.btnPrinterPing.TabIndex = 11
        Me.btnPrinterPing.Text = "Ping"
        Me.btnPrinterPing.UseVisualStyleBackColor = True
        '
        'txtZebraPrinterIPAddress
        '
        Me.txtZebraPrinterIPAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZebraPrinterIPAddress.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZebraPrinterIPAddress.Location = New System.Drawing.Point(256, 141)
        Me.txtZebraPrinterIPAddress.Name = "txtZebraPrinterIPAddress"
        Me.txtZebraPrinterIPAddress.Size = New System.Drawing.Size(224, 29)
        Me.txtZebraPrinterIPAddress.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(85, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(165, 24)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Printer IP Address"
        '
        'tabTagData
        '
        Me.tabTagData.Controls.Add(Me.btnExpProcCode)
        Me.tabTagData.Controls.Add(Me.txtMfrCode)
        Me.tabTagData.Controls.Add(Me.txtStationId)
        Me.tabTagData.Controls.Add(Me.txtPlantCode)
        Me.tabTagData.Controls.Add(Me.lblStationId)
        Me.tabTagData.Controls.Add(Me.lblPlantCode)
        Me.tabTagData.Controls.Add(Me.lblMfrCode)
        Me.tabTagData.Controls.Add(Me.cboFilterValue)
        Me.tabTagData.Controls.Add(Me.lblFilterValue)
        Me.tabTagData.Location = New System.Drawing.Point(4, 5)
        Me.tabTagData.Name = "tabTagData"
        Me.tabTagData.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTagData.Size = New System.Drawing.Size(564, 359)
        Me.tabTagData.TabIndex = 8
        Me.tabTagData.Text = "Tag Data"
        Me.tabTagData.UseVisualStyleBackColor = True
        '
        'btnExpProcCode
        '
        Me.btnExpProcCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExpProcCode.BackColor = System.Drawing.Color.LightGreen
        Me.btnExpProcCode.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExpProcCode.Image = My.Resources.Resources.navigate_down
        Me.btnExpProcCode.Location = New System.Drawing.Point(150, 238)
        Me.btnExpProcCode.Name = "btnExpProcCode"
        Me.btnExpProcCode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnExpProcCode.Size = New System.Drawing.Size(264, 52)
        Me.btnExpProcCode.TabIndex = 100
        Me.btnExpProcCode.Text = "Exp Proc Code"
        Me.btnExpProcCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExpProcCode.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnExpProcCode.UseVisualStyleBackColor = False
        '
        'txtMfrCode
        '
        Me.txtMfrCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMfrCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMfrCode.Location = New System.Drawing.Point(242, 111)
        Me.txtMfrCode.Name = "txtMfrCode"
        Me.txtMfrCode.ReadOnly = True
        Me.txtMfrCode.Size = New System.Drawing.Size(152, 29)
        Me.txtMfrCode.TabIndex = 10
        '
        'txtStationId
        '
        Me.txtStationId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStationId.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStationId.Location = New System.Drawing.Point(242, 181)
        Me.txtStationId.Name = "txtStationId"
        Me.txtStationId.Size = New System.Drawing.Size(152, 29)
        Me.txtStationId.TabIndex = 9
        '
        'txtPlantCode
        '
        Me.txtPlantCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlantCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlantCode.Location = New System.Drawing.Point(242, 146)
        Me.txtPlantCode.Name = "txtPlantCode"
        Me.txtPlantCode.Size = New System.Drawing.Size(152, 29)
        Me.txtPlantCode.TabIndex = 7
        '
        'lblStationId
        '
        Me.lblStationId.AutoSize = True
        Me.lblStationId.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationId.Location = New System.Drawing.Point(145, 184)
        Me.lblStationId.Name = "lblStationId"
        Me.lblStationId.Size = New System.Drawing.Size(91, 24)
        Me.lblStationId.TabIndex = 8
        Me.lblStationId.Text = "Station ID"
        '
        'lblPlantCode
        '
        Me.lblPlantCode.AutoSize = True
        Me.lblPlantCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlantCode.Location = New System.Drawing.Point(129, 149)
        Me.lblPlantCode.Name = "lblPlantCode"
        Me.lblPlantCode.Size = New System.Drawing.Size(107, 24)
        Me.lblPlantCode.TabIndex = 6
        Me.lblPlantCode.Text = "Plant Code"
        '
        'lblMfrCode
        '
        Me.lblMfrCode.AutoSize = True
        Me.lblMfrCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMfrCode.Location = New System.Drawing.Point(144, 114)
        Me.lblMfrCode.Name = "lblMfrCode"
        Me.lblMfrCode.Size = New System.Drawing.Size(92, 24)
        Me.lblMfrCode.TabIndex = 4
        Me.lblMfrCode.Text = "Mfr Code"
        '
        'cboFilterValue
        '
        Me.cboFilterValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterValue.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFilterValue.FormattingEnabled = True
        Me.cboFilterValue.Location = New System.Drawing.Point(242, 68)
        Me.cboFilterValue.Name = "cboFilterValue"
        Me.cboFilterValue.Size = New System.Drawing.Size(197, 32)
        Me.cboFilterValue.TabIndex = 1
        '
        'lblFilterValue
        '
        Me.lblFilterValue.AutoSize = True
        Me.lblFilterValue.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterValue.Location = New System.Drawing.Point(126, 71)
        Me.lblFilterValue.Name = "lblFilterValue"
        Me.lblFilterValue.Size = New System.Drawing.Size(110, 24)
        Me.lblFilterValue.TabIndex = 0
        Me.lblFilterValue.Text = "Filter Value"
        '
        'tabShifts
        '
        Me.tabShifts.Controls.Add(Me.lblShift1StartTime)
        Me.tabShifts.Controls.Add(Me.dtpShift1StartTime)
        Me.tabShifts.Controls.Add(Me.lblShift2StartTime)
        Me.tabShifts.Controls.Add(Me.dtpShift2StartTime)
        Me.tabShifts.Controls.Add(Me.lblShift3StartTime)
        Me.tabShifts.Controls.Add(Me.dtpShift3StartTime)
        Me.tabShifts.Location = New System.Drawing.Point(4, 5)
        Me.tabShifts.Name = "tabShifts"
        Me.tabShifts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabShifts.Size = New System.Drawing.Size(564, 359)
        Me.tabShifts.TabIndex = 9
        Me.tabShifts.Text = "Shifts"
        Me.tabShifts.UseVisualStyleBackColor = True
        '
        'lblShift1StartTime
        '
        Me.lblShift1StartTime.AutoSize = True
        Me.lblShift1StartTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShift1StartTime.Location = New System.Drawing.Point(113, 134)
        Me.lblShift1StartTime.Name = "lblShift1StartTime"
        Me.lblShift1StartTime.Size = New System.Drawing.Size(106, 24)
        Me.lblShift1StartTime.TabIndex = 0
        Me.lblShift1StartTime.Text = "Shift 1 Start:"
        '
        'dtpShift1StartTime
        '
        Me.dtpShift1StartTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpShift1StartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpShift1StartTime.Location = New System.Drawing.Point(225, 130)
        Me.dtpShift1StartTime.Name = "dtpShift1StartTime"
        Me.dtpShift1StartTime.ShowUpDown = True
        Me.dtpShift1StartTime.Size = New System.Drawing.Size(133, 29)
        Me.dtpShift1StartTime.TabIndex = 1
        Me.dtpShift1StartTime.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblShift2StartTime
        '
        Me.lblShift2StartTime.AutoSize = True
        Me.lblShift2StartTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShift2StartTime.Location = New System.Drawing.Point(113, 169)
        Me.lblShift2StartTime.Name = "lblShift2StartTime"
        Me.lblShift2StartTime.Size = New System.Drawing.Size(106, 24)
        Me.lblShift2StartTime.TabIndex = 2
        Me.lblShift2StartTime.Text = "Shift 2 Start:"
        '
        'dtpShift2StartTime
        '
        Me.dtpShift2StartTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpShift2StartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpShift2StartTime.Location = New System.Drawing.Point(225, 165)
        Me.dtpShift2StartTime.Name = "dtpShift2StartTime"
        Me.dtpShift2StartTime.ShowUpDown = True
        Me.dtpShift2StartTime.Size = New System.Drawing.Size(133, 29)
        Me.dtpShift2StartTime.TabIndex = 3
        Me.dtpShift2StartTime.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblShift3StartTime
        '
        Me.lblShift3StartTime.AutoSize = True
        Me.lblShift3StartTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShift3StartTime.Location = New System.Drawing.Point(113, 204)
        Me.lblShift3StartTime.Name = "lblShift3StartTime"
        Me.lblShift3StartTime.Size = New System.Drawing.Size(106, 24)
        Me.lblShift3StartTime.TabIndex = 4
        Me.lblShift3StartTime.Text = "Shift 3 Start:"
        '
        'dtpShift3StartTime
        '
        Me.dtpShift3StartTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpShift3StartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpShift3StartTime.Location = New System.Drawing.Point(225, 200)
        Me.dtpShift3StartTime.Name = "dtpShift3StartTime"
        Me.dtpShift3StartTime.ShowUpDown = True
        Me.dtpShift3StartTime.Size = New System.Drawing.Size(133, 29)
        Me.dtpShift3StartTime.TabIndex = 5
        Me.dtpShift3StartTime.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'tlpMenu
        '
        Me.tlpMenu.ColumnCount = 1
        Me.tlpMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMenu.Controls.Add(Me.btnShifts, 0, 2)
        Me.tlpMenu.Controls.Add(Me.btnSecurity, 0, 6)
        Me.tlpMenu.Controls.Add(Me.btnZebra, 0, 4)
        Me.tlpMenu.Controls.Add(Me.btnDatabase, 0, 5)
        Me.tlpMenu.Controls.Add(Me.btnTagData, 0, 1)
        Me.tlpMenu.Controls.Add(Me.btnRG900, 0, 3)
        Me.tlpMenu.Controls.Add(Me.btnGeneral, 0, 0)
        Me.tlpMenu.Location = New System.Drawing.Point(3, 12)
        Me.tlpMenu.Name = "tlpMenu"
        Me.tlpMenu.RowCount = 7
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.tlpMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMenu.Size = New System.Drawing.Size(188, 378)
        Me.tlpMenu.TabIndex = 0
        '
        'btnShifts
        '
        Me.btnShifts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnShifts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShifts.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShifts.Location = New System.Drawing.Point(3, 109)
        Me.btnShifts.Name = "btnShifts"
        Me.btnShifts.Size = New System.Drawing.Size(182, 47)
        Me.btnShifts.TabIndex = 2
        Me.btnShifts.Text = "Shifts"
        Me.btnShifts.UseVisualStyleBackColor = True
        '
        'btnSecurity
        '
        Me.btnSecurity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSecurity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSecurity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSecurity.Location = New System.Drawing.Point(3, 321)
        Me.btnSecurity.Name = "btnSecurity"
        Me.btnSecurity.Size = New System.Drawing.Size(182, 54)
        Me.btnSecurity.TabIndex = 5
        Me.btnSecurity.Text = "Security"
        Me.btnSecurity.UseVisualStyleBackColor = True
        '
        'btnZebra
        '
        Me.btnZebra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnZebra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZebra.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZebra.Location = New System.Drawing.Point(3, 215)
        Me.btnZebra.Name = "btnZebra"
        Me.btnZebra.Size = New System.Drawing.Size(182, 47)
        Me.btnZebra.TabIndex = 4
        Me.btnZebra.Text = "Zebra"
        Me.btnZebra.UseVisualStyleBackColor = True
        '
        'btnDatabase
        '
        Me.btnDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDatabase.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDatabase.Location = New System.Drawing.Point(3, 268)
        Me.btnDatabase.Name = "btnDatabase"
        Me.btnDatabase.Size = New System.Drawing.Size(182, 47)
        Me.btnDatabase.TabIndex = 2
        Me.btnDatabase.Text = "Database"
        Me.btnDatabase.UseVisualStyleBackColor = True
        '
        'btnTagData
        '
        Me.btnTagData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnTagData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTagData.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTagData.Location = New System.Drawing.Point(3, 56)
        Me.btnTagData.Name = "btnTagData"
        Me.btnTagData.Size = New System.Drawing.Size(182, 47)
        Me.btnTagData.TabIndex = 3
        Me.btnTagData.Text = "Tag Data"
        Me.btnTagData.UseVisualStyleBackColor = True
        '
        'btnRG900
        '
        Me.btnRG900.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnRG900.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRG900.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRG900.Location = New System.Drawing.Point(3, 162)
        Me.btnRG900.Name = "btnRG900"
        Me.btnRG900.Size = New System.Drawing.Size(182, 47)
        Me.btnRG900.TabIndex = 1
        Me.btnRG900.Text = "RG900"
        Me.btnRG900.UseVisualStyleBackColor = True
        '
        'btnGeneral
        '
        Me.btnGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnGeneral.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeneral.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGeneral.Location = New System.Drawing.Point(3, 3)
        Me.btnGeneral.Name = "btnGeneral"
        Me.btnGeneral.Size = New System.Drawing.Size(182, 47)
        Me.btnGeneral.TabIndex = 0
        Me.btnGeneral.Text = "General"
        Me.btnGeneral.UseVisualStyleBackColor = True
        '
        'cmsMenu
        '
        Me.cmsMenu.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WhiteWoodToolStripMenuItem, Me.mnuSep1, Me.StainedToolStripMenuItem, Me.ToolStripSeparator1, Me.FinishedToolStripMenuItem, Me.ToolStripSeparator2, Me.GlazedToolStripMenuItem, Me.ToolStripMenuItem1, Me.InsertPanelToolStripMenuItem})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(253, 238)
        '
        'WhiteWoodToolStripMenuItem
        '
        Me.WhiteWoodToolStripMenuItem.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.WhiteWoodToolStripMenuItem.Name = "WhiteWoodToolStripMenuItem"
        Me.WhiteWoodToolStripMenuItem.Size = New System.Drawing.Size(252, 34)
        Me.WhiteWoodToolStripMenuItem.Text = "Exp Proc Code"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(249, 6)
        '
        'StainedToolStripMenuItem
        '
        Me.StainedToolStripMenuItem.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.StainedToolStripMenuItem.Name = "StainedToolStripMenuItem"
        Me.StainedToolStripMenuItem.Size = New System.Drawing.Size(252, 34)
        Me.StainedToolStripMenuItem.Text = "Stained"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(249, 6)
        '
        'FinishedToolStripMenuItem
        '
        Me.FinishedToolStripMenuItem.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.FinishedToolStripMenuItem.Name = "FinishedToolStripMenuItem"
        Me.FinishedToolStripMenuItem.Size = New System.Drawing.Size(252, 34)
        Me.FinishedToolStripMenuItem.Text = "Finished"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(249, 6)
        '
        'GlazedToolStripMenuItem
        '
        Me.GlazedToolStripMenuItem.Margin = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.GlazedToolStripMenuItem.Name = "GlazedToolStripMenuItem"
        Me.GlazedToolStripMenuItem.Size = New System.Drawing.Size(252, 34)
        Me.GlazedToolStripMenuItem.Text = "Glazed"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(249, 6)
        '
        'InsertPanelToolStripMenuItem
        '
        Me.InsertPanelToolStripMenuItem.Name = "InsertPanelToolStripMenuItem"
        Me.InsertPanelToolStripMenuItem.Size = New System.Drawing.Size(252, 34)
        Me.InsertPanelToolStripMenuItem.Text = "Database Options"
        '
        'llbConfigFileName
        '
        Me.llbConfigFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llbConfigFileName.AutoSize = True
        Me.llbConfigFileName.Location = New System.Drawing.Point(3, 466)
        Me.llbConfigFileName.Name = "llbConfigFileName"
        Me.llbConfigFileName.Size = New System.Drawing.Size(68, 13)
        Me.llbConfigFileName.TabIndex = 109
        Me.llbConfigFileName.TabStop = True
        Me.llbConfigFileName.Text = "Config_File"
        '
        'gbPrinterModel
        '
        Me.gbPrinterModel.Controls.Add(Me.optZT411)
        Me.gbPrinterModel.Controls.Add(Me.optZT410)
        Me.gbPrinterModel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPrinterModel.Location = New System.Drawing.Point(78, 93)
        Me.gbPrinterModel.Name = "gbPrinterModel"
        Me.gbPrinterModel.Size = New System.Drawing.Size(180, 100)
        Me.gbPrinterModel.TabIndex = 108
        Me.gbPrinterModel.TabStop = False
        Me.gbPrinterModel.Text = "Printer Model"
        '
        'optZT410
        '
        Me.optZT410.AutoSize = True
        Me.optZT410.Location = New System.Drawing.Point(57, 28)
        Me.optZT410.Name = "optZT410"
        Me.optZT410.Size = New System.Drawing.Size(82, 28)
        Me.optZT410.TabIndex = 0
        Me.optZT410.TabStop = True
        Me.optZT410.Text = "ZT410"
        Me.optZT410.UseVisualStyleBackColor = True
        '
        'optZT411
        '
        Me.optZT411.AutoSize = True
        Me.optZT411.Location = New System.Drawing.Point(57, 62)
        Me.optZT411.Name = "optZT411"
        Me.optZT411.Size = New System.Drawing.Size(82, 28)
        Me.optZT411.TabIndex = 1
        Me.optZT411.TabStop = True
        Me.optZT411.Text = "ZT411"
        Me.optZT411.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(776, 482)
        Me.Controls.Add(Me.llbConfigFileName)
        Me.Controls.Add(Me.tlpMenu)
        Me.Controls.Add(Me.tbcPanels)
        Me.Controls.Add(Me.lblOptionName)
        Me.Controls.Add(Me.lblSeparator)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.tbcPanels.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        CType(Me.nudScanTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRG900.ResumeLayout(False)
        Me.tabRG900.PerformLayout()
        Me.tabSecurity.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tabDatabase.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pnlSnapshotSQLLogin.ResumeLayout(False)
        Me.pnlSnapshotSQLLogin.PerformLayout()
        Me.tabEmailNotification.ResumeLayout(False)
        Me.tabEmailNotification.PerformLayout()
        Me.tabZebra.ResumeLayout(False)
        Me.tabZebra.PerformLayout()
        Me.tabTagData.ResumeLayout(False)
        Me.tabTagData.PerformLayout()
        Me.tabShifts.ResumeLayout(False)
        Me.tabShifts.PerformLayout()
        Me.tlpMenu.ResumeLayout(False)
        Me.cmsMenu.ResumeLayout(False)
        Me.gbPrinterModel.ResumeLayout(False)
        Me.gbPrinterModel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
