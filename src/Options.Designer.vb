Partial Class Options
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.EmailName = New System.Windows.Forms.TextBox()
        Me.EmailNameLabel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.emailServer = New System.Windows.Forms.TextBox()
        Me.EmailUsername = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.emailPassword = New System.Windows.Forms.TextBox()
        Me.EmailTo = New System.Windows.Forms.TextBox()
        Me.emailPort = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.EmailFrom = New System.Windows.Forms.TextBox()
        Me.ButtonSendTestEmail = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckMax = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CheckSent = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CheckAvg = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckMin = New System.Windows.Forms.CheckBox()
        Me.PingInterval = New System.Windows.Forms.TextBox()
        Me.LblPingInterval = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChkOfflineAlertSound = New System.Windows.Forms.CheckBox()
        Me.ChkOfflineAlertEmail = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CheckReply = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CheckLost = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PingIntervalBar = New System.Windows.Forms.TrackBar()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CheckLatencyAlertSound = New System.Windows.Forms.CheckBox()
        Me.CheckLatencyAlertEmail = New System.Windows.Forms.CheckBox()
        Me.AveragingPeriod = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ChkOnlineAlertSound = New System.Windows.Forms.CheckBox()
        Me.ChkOnlineAlertEmail = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CheckLatencyAlertOKSound = New System.Windows.Forms.CheckBox()
        Me.CheckLatencyAlertOKEmail = New System.Windows.Forms.CheckBox()
        Me.ViewLog = New System.Windows.Forms.Button()
        Me.ButtonExportSettings = New System.Windows.Forms.Button()
        Me.ButtonImportSettings = New System.Windows.Forms.Button()
        Me.ExportSettingsDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ImportSettingsDialog = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CheckLossAlertSound = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CheckLossAlertOKSound = New System.Windows.Forms.CheckBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CheckLossAlertEmail = New System.Windows.Forms.CheckBox()
        Me.CheckLossAlertOKEmail = New System.Windows.Forms.CheckBox()
        Me.EditAlertRowColors = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.UptimeLabel = New System.Windows.Forms.Label()
        Me.TotalPingIntervalsLabel = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CheckDeviationMode = New System.Windows.Forms.CheckBox()
        Me.HTMLExportSettings = New System.Windows.Forms.TabControl()
        Me.MainOptions = New System.Windows.Forms.TabPage()
        Me.CheckIP = New System.Windows.Forms.CheckBox()
        Me.LabelIP = New System.Windows.Forms.Label()
        Me.CheckAddress = New System.Windows.Forms.CheckBox()
        Me.LabelAddress = New System.Windows.Forms.Label()
        Me.CheckStartAsService = New System.Windows.Forms.CheckBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.CheckStartWithWindows = New System.Windows.Forms.CheckBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.CheckStartMinimized = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CheckBalloonAlerts = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.CheckMinimizeToTray = New System.Windows.Forms.CheckBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabGraphOptions = New System.Windows.Forms.TabPage()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextGraphLineThickness = New System.Windows.Forms.TextBox()
        Me.CheckGraphLatencyLimits = New System.Windows.Forms.CheckBox()
        Me.CheckGraphDeviationMovingAverage = New System.Windows.Forms.CheckBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.CheckGraphDeviationAverage = New System.Windows.Forms.CheckBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.CheckGraphMachineMovingAverage = New System.Windows.Forms.CheckBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.ComboGraphType = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.CheckGraphMachineAverage = New System.Windows.Forms.CheckBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.CheckShowGraph = New System.Windows.Forms.CheckBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.ComboDefaultGraph = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.EmailServers = New System.Windows.Forms.TabPage()
        Me.ButtonRemoveEmailAccount = New System.Windows.Forms.Button()
        Me.ButtonNewEmailAccount = New System.Windows.Forms.Button()
        Me.DGEmail = New System.Windows.Forms.DataGridView()
        Me.EmailTemplates = New System.Windows.Forms.TabPage()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PacketLossLabelDescr = New System.Windows.Forms.Label()
        Me.PacketLossLabel = New System.Windows.Forms.Label()
        Me.LabelTimeLimitDescr = New System.Windows.Forms.Label()
        Me.LabelTimeLimit = New System.Windows.Forms.Label()
        Me.latencylabeldescr = New System.Windows.Forms.Label()
        Me.latencylabel = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtEmailBody = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TxtEmailSubject = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Template = New System.Windows.Forms.ComboBox()
        Me.TabWebMonitor = New System.Windows.Forms.TabPage()
        Me.CheckWebTableIP = New System.Windows.Forms.CheckBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.CheckWebTableAddress = New System.Windows.Forms.CheckBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.CheckWebTableAvg = New System.Windows.Forms.CheckBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.CheckWebTableSent = New System.Windows.Forms.CheckBox()
        Me.CheckWebTableMin = New System.Windows.Forms.CheckBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.CheckWebTableMax = New System.Windows.Forms.CheckBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.CheckWebTableReply = New System.Windows.Forms.CheckBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.CheckWebTableLost = New System.Windows.Forms.CheckBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TextFTPDestination = New System.Windows.Forms.TextBox()
        Me.LabelFTPDestination = New System.Windows.Forms.Label()
        Me.TextFTPPort = New System.Windows.Forms.TextBox()
        Me.LabelFTPPort = New System.Windows.Forms.Label()
        Me.TextFTPPassword = New System.Windows.Forms.TextBox()
        Me.LabelFTPPassword = New System.Windows.Forms.Label()
        Me.TextFTPUserName = New System.Windows.Forms.TextBox()
        Me.LabelFTPUserName = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.ButtonHTMLFilePath = New System.Windows.Forms.Button()
        Me.TextWebMonitorPath = New System.Windows.Forms.TextBox()
        Me.TextWebMonitorInterval = New System.Windows.Forms.TextBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.ComboWebMonitorUploadMethod = New System.Windows.Forms.ComboBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextWebMonitorGraphHeight = New System.Windows.Forms.TextBox()
        Me.ChkWebMonitorGraph = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.LabelWebMonitorPath = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextWebMonitorPageInterval = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.CheckWebMonitor = New System.Windows.Forms.CheckBox()
        Me.LabelEnableWebMonitor = New System.Windows.Forms.Label()
        Me.TabUpdates = New System.Windows.Forms.TabPage()
        Me.CheckUpdatesAuto = New System.Windows.Forms.CheckBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.ButtonCheckForUpdate = New System.Windows.Forms.Button()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TextVersionStatus = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextChangeLog = New System.Windows.Forms.TextBox()
        Me.LabelVersionAvailable = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.LabelVersionLicensed = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.LabelVersionInstalled = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.LabelVersionCurrent = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ButtonInstallUpdates = New System.Windows.Forms.Button()
        Me.LicensePage = New System.Windows.Forms.TabPage()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.ButtonPurchase = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.LabelLicenseTimeRemaining = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.LabelLicenceDateLimit = New System.Windows.Forms.Label()
        Me.LabelDL = New System.Windows.Forms.Label()
        Me.LabelCustomerCompany = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.LabelCustomerName = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.BtnUpdateLicense = New System.Windows.Forms.Button()
        Me.LicenseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.PingIntervalBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HTMLExportSettings.SuspendLayout()
        Me.MainOptions.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGraphOptions.SuspendLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EmailServers.SuspendLayout()
        CType(Me.DGEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EmailTemplates.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabWebMonitor.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabUpdates.SuspendLayout()
        Me.LicensePage.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.EmailName)
        Me.Panel1.Controls.Add(Me.EmailNameLabel)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.emailServer)
        Me.Panel1.Controls.Add(Me.EmailUsername)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.emailPassword)
        Me.Panel1.Controls.Add(Me.EmailTo)
        Me.Panel1.Controls.Add(Me.emailPort)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.EmailFrom)
        Me.Panel1.Location = New System.Drawing.Point(3, 166)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(297, 122)
        Me.Panel1.TabIndex = 24
        '
        'EmailName
        '
        Me.EmailName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.EmailName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EmailName.ForeColor = System.Drawing.Color.White
        Me.EmailName.Location = New System.Drawing.Point(110, 1)
        Me.EmailName.Name = "EmailName"
        Me.EmailName.Size = New System.Drawing.Size(167, 13)
        Me.EmailName.TabIndex = 21
        '
        'EmailNameLabel
        '
        Me.EmailNameLabel.AutoSize = True
        Me.EmailNameLabel.ForeColor = System.Drawing.Color.Yellow
        Me.EmailNameLabel.Location = New System.Drawing.Point(3, 1)
        Me.EmailNameLabel.Name = "EmailNameLabel"
        Me.EmailNameLabel.Size = New System.Drawing.Size(106, 13)
        Me.EmailNameLabel.TabIndex = 22
        Me.EmailNameLabel.Text = "Account Description:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Yellow
        Me.Label8.Location = New System.Drawing.Point(3, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Email To:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Yellow
        Me.Label6.Location = New System.Drawing.Point(3, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Email User Name:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(3, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Email Password"
        '
        'emailServer
        '
        Me.emailServer.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.emailServer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.emailServer.ForeColor = System.Drawing.Color.White
        Me.emailServer.Location = New System.Drawing.Point(110, 52)
        Me.emailServer.Name = "emailServer"
        Me.emailServer.Size = New System.Drawing.Size(167, 13)
        Me.emailServer.TabIndex = 24
        '
        'EmailUsername
        '
        Me.EmailUsername.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.EmailUsername.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EmailUsername.ForeColor = System.Drawing.Color.White
        Me.EmailUsername.Location = New System.Drawing.Point(110, 86)
        Me.EmailUsername.Name = "EmailUsername"
        Me.EmailUsername.Size = New System.Drawing.Size(167, 13)
        Me.EmailUsername.TabIndex = 26
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Yellow
        Me.Label3.Location = New System.Drawing.Point(3, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Email SMTP Server:"
        '
        'emailPassword
        '
        Me.emailPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.emailPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.emailPassword.ForeColor = System.Drawing.Color.White
        Me.emailPassword.Location = New System.Drawing.Point(110, 103)
        Me.emailPassword.Name = "emailPassword"
        Me.emailPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.emailPassword.Size = New System.Drawing.Size(167, 13)
        Me.emailPassword.TabIndex = 27
        Me.emailPassword.UseSystemPasswordChar = True
        '
        'EmailTo
        '
        Me.EmailTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.EmailTo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EmailTo.ForeColor = System.Drawing.Color.White
        Me.EmailTo.Location = New System.Drawing.Point(110, 35)
        Me.EmailTo.Name = "EmailTo"
        Me.EmailTo.Size = New System.Drawing.Size(167, 13)
        Me.EmailTo.TabIndex = 23
        '
        'emailPort
        '
        Me.emailPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.emailPort.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.emailPort.ForeColor = System.Drawing.Color.White
        Me.emailPort.Location = New System.Drawing.Point(110, 69)
        Me.emailPort.Name = "emailPort"
        Me.emailPort.Size = New System.Drawing.Size(76, 13)
        Me.emailPort.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Yellow
        Me.Label4.Location = New System.Drawing.Point(3, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "SMTP Server Port:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Yellow
        Me.Label5.Location = New System.Drawing.Point(3, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Email From:"
        '
        'EmailFrom
        '
        Me.EmailFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.EmailFrom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EmailFrom.ForeColor = System.Drawing.Color.White
        Me.EmailFrom.Location = New System.Drawing.Point(110, 18)
        Me.EmailFrom.Name = "EmailFrom"
        Me.EmailFrom.Size = New System.Drawing.Size(167, 13)
        Me.EmailFrom.TabIndex = 22
        '
        'ButtonSendTestEmail
        '
        Me.ButtonSendTestEmail.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonSendTestEmail.Location = New System.Drawing.Point(306, 236)
        Me.ButtonSendTestEmail.Name = "ButtonSendTestEmail"
        Me.ButtonSendTestEmail.Size = New System.Drawing.Size(150, 21)
        Me.ButtonSendTestEmail.TabIndex = 21
        Me.ButtonSendTestEmail.Text = "Send Test Email"
        Me.ButtonSendTestEmail.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Yellow
        Me.Label11.Location = New System.Drawing.Point(24, 133)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Max:"
        '
        'CheckMax
        '
        Me.CheckMax.AutoSize = True
        Me.CheckMax.Location = New System.Drawing.Point(61, 133)
        Me.CheckMax.Name = "CheckMax"
        Me.CheckMax.Size = New System.Drawing.Size(15, 14)
        Me.CheckMax.TabIndex = 27
        Me.CheckMax.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Yellow
        Me.Label12.Location = New System.Drawing.Point(24, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Sent:"
        '
        'CheckSent
        '
        Me.CheckSent.AutoSize = True
        Me.CheckSent.Checked = True
        Me.CheckSent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSent.Location = New System.Drawing.Point(61, 149)
        Me.CheckSent.Name = "CheckSent"
        Me.CheckSent.Size = New System.Drawing.Size(15, 14)
        Me.CheckSent.TabIndex = 29
        Me.CheckSent.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Yellow
        Me.Label9.Location = New System.Drawing.Point(24, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Avg:"
        '
        'CheckAvg
        '
        Me.CheckAvg.AutoSize = True
        Me.CheckAvg.Location = New System.Drawing.Point(61, 101)
        Me.CheckAvg.Name = "CheckAvg"
        Me.CheckAvg.Size = New System.Drawing.Size(15, 14)
        Me.CheckAvg.TabIndex = 23
        Me.CheckAvg.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Yellow
        Me.Label10.Location = New System.Drawing.Point(24, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Min:"
        '
        'CheckMin
        '
        Me.CheckMin.AutoSize = True
        Me.CheckMin.Location = New System.Drawing.Point(61, 117)
        Me.CheckMin.Name = "CheckMin"
        Me.CheckMin.Size = New System.Drawing.Size(15, 14)
        Me.CheckMin.TabIndex = 25
        Me.CheckMin.UseVisualStyleBackColor = True
        '
        'PingInterval
        '
        Me.PingInterval.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PingInterval.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PingInterval.ForeColor = System.Drawing.Color.White
        Me.PingInterval.Location = New System.Drawing.Point(427, 155)
        Me.PingInterval.Name = "PingInterval"
        Me.PingInterval.Size = New System.Drawing.Size(36, 13)
        Me.PingInterval.TabIndex = 3
        Me.PingInterval.Text = "3000"
        Me.PingInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblPingInterval
        '
        Me.LblPingInterval.AutoSize = True
        Me.LblPingInterval.ForeColor = System.Drawing.Color.White
        Me.LblPingInterval.Location = New System.Drawing.Point(414, 107)
        Me.LblPingInterval.Name = "LblPingInterval"
        Me.LblPingInterval.Size = New System.Drawing.Size(69, 13)
        Me.LblPingInterval.TabIndex = 4
        Me.LblPingInterval.Text = "Ping Interval:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(113, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Offine Alert:"
        '
        'ChkOfflineAlertSound
        '
        Me.ChkOfflineAlertSound.AutoSize = True
        Me.ChkOfflineAlertSound.Checked = True
        Me.ChkOfflineAlertSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOfflineAlertSound.Location = New System.Drawing.Point(213, 69)
        Me.ChkOfflineAlertSound.Name = "ChkOfflineAlertSound"
        Me.ChkOfflineAlertSound.Size = New System.Drawing.Size(15, 14)
        Me.ChkOfflineAlertSound.TabIndex = 6
        Me.ChkOfflineAlertSound.UseVisualStyleBackColor = True
        '
        'ChkOfflineAlertEmail
        '
        Me.ChkOfflineAlertEmail.AutoSize = True
        Me.ChkOfflineAlertEmail.Checked = True
        Me.ChkOfflineAlertEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOfflineAlertEmail.Location = New System.Drawing.Point(254, 69)
        Me.ChkOfflineAlertEmail.Name = "ChkOfflineAlertEmail"
        Me.ChkOfflineAlertEmail.Size = New System.Drawing.Size(15, 14)
        Me.ChkOfflineAlertEmail.TabIndex = 8
        Me.ChkOfflineAlertEmail.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Yellow
        Me.Label13.Location = New System.Drawing.Point(24, 165)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Reply:"
        '
        'CheckReply
        '
        Me.CheckReply.AutoSize = True
        Me.CheckReply.Checked = True
        Me.CheckReply.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckReply.Location = New System.Drawing.Point(61, 165)
        Me.CheckReply.Name = "CheckReply"
        Me.CheckReply.Size = New System.Drawing.Size(15, 14)
        Me.CheckReply.TabIndex = 31
        Me.CheckReply.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Yellow
        Me.Label14.Location = New System.Drawing.Point(24, 181)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Lost:"
        '
        'CheckLost
        '
        Me.CheckLost.AutoSize = True
        Me.CheckLost.Checked = True
        Me.CheckLost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLost.Location = New System.Drawing.Point(61, 181)
        Me.CheckLost.Name = "CheckLost"
        Me.CheckLost.Size = New System.Drawing.Size(15, 14)
        Me.CheckLost.TabIndex = 33
        Me.CheckLost.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(25, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Columns:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(113, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Alerts:"
        '
        'PingIntervalBar
        '
        Me.PingIntervalBar.LargeChange = 1
        Me.PingIntervalBar.Location = New System.Drawing.Point(354, 123)
        Me.PingIntervalBar.Maximum = 40
        Me.PingIntervalBar.Minimum = 1
        Me.PingIntervalBar.Name = "PingIntervalBar"
        Me.PingIntervalBar.Size = New System.Drawing.Size(190, 45)
        Me.PingIntervalBar.TabIndex = 38
        Me.PingIntervalBar.Value = 10
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Yellow
        Me.Label18.Location = New System.Drawing.Point(321, 123)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 13)
        Me.Label18.TabIndex = 39
        Me.Label18.Text = "250ms"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Yellow
        Me.Label19.Location = New System.Drawing.Point(539, 123)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "10000ms"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Yellow
        Me.Label17.Location = New System.Drawing.Point(113, 102)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 13)
        Me.Label17.TabIndex = 42
        Me.Label17.Text = "Latency High Alert:"
        '
        'CheckLatencyAlertSound
        '
        Me.CheckLatencyAlertSound.AutoSize = True
        Me.CheckLatencyAlertSound.Checked = True
        Me.CheckLatencyAlertSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLatencyAlertSound.Location = New System.Drawing.Point(213, 101)
        Me.CheckLatencyAlertSound.Name = "CheckLatencyAlertSound"
        Me.CheckLatencyAlertSound.Size = New System.Drawing.Size(15, 14)
        Me.CheckLatencyAlertSound.TabIndex = 43
        Me.CheckLatencyAlertSound.UseVisualStyleBackColor = True
        '
        'CheckLatencyAlertEmail
        '
        Me.CheckLatencyAlertEmail.AutoSize = True
        Me.CheckLatencyAlertEmail.Checked = True
        Me.CheckLatencyAlertEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLatencyAlertEmail.Location = New System.Drawing.Point(254, 101)
        Me.CheckLatencyAlertEmail.Name = "CheckLatencyAlertEmail"
        Me.CheckLatencyAlertEmail.Size = New System.Drawing.Size(15, 14)
        Me.CheckLatencyAlertEmail.TabIndex = 45
        Me.CheckLatencyAlertEmail.UseVisualStyleBackColor = True
        '
        'AveragingPeriod
        '
        Me.AveragingPeriod.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.AveragingPeriod.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AveragingPeriod.ForeColor = System.Drawing.Color.White
        Me.AveragingPeriod.Location = New System.Drawing.Point(427, 179)
        Me.AveragingPeriod.Name = "AveragingPeriod"
        Me.AveragingPeriod.Size = New System.Drawing.Size(44, 13)
        Me.AveragingPeriod.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Yellow
        Me.Label22.Location = New System.Drawing.Point(319, 179)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(109, 13)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "Min/Max/Avg Period:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Yellow
        Me.Label23.Location = New System.Drawing.Point(464, 179)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 48
        Me.Label23.Text = "seconds"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Yellow
        Me.Label24.Location = New System.Drawing.Point(113, 85)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 49
        Me.Label24.Text = "- Online Alert:"
        '
        'ChkOnlineAlertSound
        '
        Me.ChkOnlineAlertSound.AutoSize = True
        Me.ChkOnlineAlertSound.Checked = True
        Me.ChkOnlineAlertSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOnlineAlertSound.Location = New System.Drawing.Point(213, 85)
        Me.ChkOnlineAlertSound.Name = "ChkOnlineAlertSound"
        Me.ChkOnlineAlertSound.Size = New System.Drawing.Size(15, 14)
        Me.ChkOnlineAlertSound.TabIndex = 50
        Me.ChkOnlineAlertSound.UseVisualStyleBackColor = True
        '
        'ChkOnlineAlertEmail
        '
        Me.ChkOnlineAlertEmail.AutoSize = True
        Me.ChkOnlineAlertEmail.Checked = True
        Me.ChkOnlineAlertEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOnlineAlertEmail.Location = New System.Drawing.Point(254, 85)
        Me.ChkOnlineAlertEmail.Name = "ChkOnlineAlertEmail"
        Me.ChkOnlineAlertEmail.Size = New System.Drawing.Size(15, 14)
        Me.ChkOnlineAlertEmail.TabIndex = 52
        Me.ChkOnlineAlertEmail.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Yellow
        Me.Label26.Location = New System.Drawing.Point(113, 118)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 13)
        Me.Label26.TabIndex = 53
        Me.Label26.Text = "- Latency OK Alert:"
        '
        'CheckLatencyAlertOKSound
        '
        Me.CheckLatencyAlertOKSound.AutoSize = True
        Me.CheckLatencyAlertOKSound.Checked = True
        Me.CheckLatencyAlertOKSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLatencyAlertOKSound.Location = New System.Drawing.Point(213, 117)
        Me.CheckLatencyAlertOKSound.Name = "CheckLatencyAlertOKSound"
        Me.CheckLatencyAlertOKSound.Size = New System.Drawing.Size(15, 14)
        Me.CheckLatencyAlertOKSound.TabIndex = 54
        Me.CheckLatencyAlertOKSound.UseVisualStyleBackColor = True
        '
        'CheckLatencyAlertOKEmail
        '
        Me.CheckLatencyAlertOKEmail.AutoSize = True
        Me.CheckLatencyAlertOKEmail.Checked = True
        Me.CheckLatencyAlertOKEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLatencyAlertOKEmail.Location = New System.Drawing.Point(254, 117)
        Me.CheckLatencyAlertOKEmail.Name = "CheckLatencyAlertOKEmail"
        Me.CheckLatencyAlertOKEmail.Size = New System.Drawing.Size(15, 14)
        Me.CheckLatencyAlertOKEmail.TabIndex = 56
        Me.CheckLatencyAlertOKEmail.UseVisualStyleBackColor = True
        '
        'ViewLog
        '
        Me.ViewLog.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ViewLog.Location = New System.Drawing.Point(295, 307)
        Me.ViewLog.Name = "ViewLog"
        Me.ViewLog.Size = New System.Drawing.Size(150, 21)
        Me.ViewLog.TabIndex = 58
        Me.ViewLog.Text = "View Alert Log..."
        Me.ViewLog.UseVisualStyleBackColor = False
        '
        'ButtonExportSettings
        '
        Me.ButtonExportSettings.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonExportSettings.Location = New System.Drawing.Point(147, 307)
        Me.ButtonExportSettings.Name = "ButtonExportSettings"
        Me.ButtonExportSettings.Size = New System.Drawing.Size(150, 21)
        Me.ButtonExportSettings.TabIndex = 59
        Me.ButtonExportSettings.Text = "Export Settings to XML"
        Me.ButtonExportSettings.UseVisualStyleBackColor = False
        '
        'ButtonImportSettings
        '
        Me.ButtonImportSettings.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonImportSettings.Location = New System.Drawing.Point(-1, 307)
        Me.ButtonImportSettings.Name = "ButtonImportSettings"
        Me.ButtonImportSettings.Size = New System.Drawing.Size(150, 21)
        Me.ButtonImportSettings.TabIndex = 60
        Me.ButtonImportSettings.Text = "Import Settings from XML"
        Me.ButtonImportSettings.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Yellow
        Me.Label28.Location = New System.Drawing.Point(113, 134)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(81, 13)
        Me.Label28.TabIndex = 62
        Me.Label28.Text = "Loss High Alert:"
        '
        'CheckLossAlertSound
        '
        Me.CheckLossAlertSound.AutoSize = True
        Me.CheckLossAlertSound.Checked = True
        Me.CheckLossAlertSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLossAlertSound.Location = New System.Drawing.Point(213, 133)
        Me.CheckLossAlertSound.Name = "CheckLossAlertSound"
        Me.CheckLossAlertSound.Size = New System.Drawing.Size(15, 14)
        Me.CheckLossAlertSound.TabIndex = 63
        Me.CheckLossAlertSound.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Yellow
        Me.Label29.Location = New System.Drawing.Point(113, 150)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(83, 13)
        Me.Label29.TabIndex = 64
        Me.Label29.Text = " - Loss OK Alert:"
        '
        'CheckLossAlertOKSound
        '
        Me.CheckLossAlertOKSound.AutoSize = True
        Me.CheckLossAlertOKSound.Checked = True
        Me.CheckLossAlertOKSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLossAlertOKSound.Location = New System.Drawing.Point(213, 149)
        Me.CheckLossAlertOKSound.Name = "CheckLossAlertOKSound"
        Me.CheckLossAlertOKSound.Size = New System.Drawing.Size(15, 14)
        Me.CheckLossAlertOKSound.TabIndex = 65
        Me.CheckLossAlertOKSound.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(187, 53)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(41, 13)
        Me.Label30.TabIndex = 66
        Me.Label30.Text = "Sound:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(234, 53)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 13)
        Me.Label31.TabIndex = 67
        Me.Label31.Text = "Email:"
        '
        'CheckLossAlertEmail
        '
        Me.CheckLossAlertEmail.AutoSize = True
        Me.CheckLossAlertEmail.Checked = True
        Me.CheckLossAlertEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLossAlertEmail.Location = New System.Drawing.Point(254, 133)
        Me.CheckLossAlertEmail.Name = "CheckLossAlertEmail"
        Me.CheckLossAlertEmail.Size = New System.Drawing.Size(15, 14)
        Me.CheckLossAlertEmail.TabIndex = 68
        Me.CheckLossAlertEmail.UseVisualStyleBackColor = True
        '
        'CheckLossAlertOKEmail
        '
        Me.CheckLossAlertOKEmail.AutoSize = True
        Me.CheckLossAlertOKEmail.Checked = True
        Me.CheckLossAlertOKEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLossAlertOKEmail.Location = New System.Drawing.Point(254, 149)
        Me.CheckLossAlertOKEmail.Name = "CheckLossAlertOKEmail"
        Me.CheckLossAlertOKEmail.Size = New System.Drawing.Size(15, 14)
        Me.CheckLossAlertOKEmail.TabIndex = 69
        Me.CheckLossAlertOKEmail.UseVisualStyleBackColor = True
        '
        'EditAlertRowColors
        '
        Me.EditAlertRowColors.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.EditAlertRowColors.Location = New System.Drawing.Point(443, 307)
        Me.EditAlertRowColors.Name = "EditAlertRowColors"
        Me.EditAlertRowColors.Size = New System.Drawing.Size(168, 21)
        Me.EditAlertRowColors.TabIndex = 70
        Me.EditAlertRowColors.Text = "Edit Display Colors"
        Me.EditAlertRowColors.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(345, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Total Uptime:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(345, 34)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(107, 13)
        Me.Label21.TabIndex = 72
        Me.Label21.Text = "Total Ping Intervals:"
        '
        'UptimeLabel
        '
        Me.UptimeLabel.AutoSize = True
        Me.UptimeLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UptimeLabel.ForeColor = System.Drawing.Color.White
        Me.UptimeLabel.Location = New System.Drawing.Point(449, 19)
        Me.UptimeLabel.Name = "UptimeLabel"
        Me.UptimeLabel.Size = New System.Drawing.Size(75, 13)
        Me.UptimeLabel.TabIndex = 73
        Me.UptimeLabel.Text = "Total Uptime:"
        '
        'TotalPingIntervalsLabel
        '
        Me.TotalPingIntervalsLabel.AutoSize = True
        Me.TotalPingIntervalsLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalPingIntervalsLabel.ForeColor = System.Drawing.Color.White
        Me.TotalPingIntervalsLabel.Location = New System.Drawing.Point(449, 34)
        Me.TotalPingIntervalsLabel.Name = "TotalPingIntervalsLabel"
        Me.TotalPingIntervalsLabel.Size = New System.Drawing.Size(75, 13)
        Me.TotalPingIntervalsLabel.TabIndex = 74
        Me.TotalPingIntervalsLabel.Text = "Total Uptime:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Fuchsia
        Me.Label25.Location = New System.Drawing.Point(364, 209)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(92, 13)
        Me.Label25.TabIndex = 75
        Me.Label25.Text = "Deviation Mode:"
        '
        'CheckDeviationMode
        '
        Me.CheckDeviationMode.AutoSize = True
        Me.CheckDeviationMode.Checked = True
        Me.CheckDeviationMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDeviationMode.Location = New System.Drawing.Point(462, 209)
        Me.CheckDeviationMode.Name = "CheckDeviationMode"
        Me.CheckDeviationMode.Size = New System.Drawing.Size(15, 14)
        Me.CheckDeviationMode.TabIndex = 76
        Me.CheckDeviationMode.UseVisualStyleBackColor = True
        '
        'HTMLExportSettings
        '
        Me.HTMLExportSettings.Controls.Add(Me.MainOptions)
        Me.HTMLExportSettings.Controls.Add(Me.TabGraphOptions)
        Me.HTMLExportSettings.Controls.Add(Me.EmailServers)
        Me.HTMLExportSettings.Controls.Add(Me.EmailTemplates)
        Me.HTMLExportSettings.Controls.Add(Me.TabWebMonitor)
        Me.HTMLExportSettings.Controls.Add(Me.TabUpdates)
        Me.HTMLExportSettings.Controls.Add(Me.LicensePage)
        Me.HTMLExportSettings.Location = New System.Drawing.Point(-5, 0)
        Me.HTMLExportSettings.Margin = New System.Windows.Forms.Padding(0)
        Me.HTMLExportSettings.Name = "HTMLExportSettings"
        Me.HTMLExportSettings.SelectedIndex = 0
        Me.HTMLExportSettings.Size = New System.Drawing.Size(616, 310)
        Me.HTMLExportSettings.TabIndex = 77
        '
        'MainOptions
        '
        Me.MainOptions.BackColor = System.Drawing.Color.Black
        Me.MainOptions.Controls.Add(Me.CheckIP)
        Me.MainOptions.Controls.Add(Me.LabelIP)
        Me.MainOptions.Controls.Add(Me.CheckAddress)
        Me.MainOptions.Controls.Add(Me.LabelAddress)
        Me.MainOptions.Controls.Add(Me.CheckStartAsService)
        Me.MainOptions.Controls.Add(Me.Label53)
        Me.MainOptions.Controls.Add(Me.CheckStartWithWindows)
        Me.MainOptions.Controls.Add(Me.Label52)
        Me.MainOptions.Controls.Add(Me.CheckStartMinimized)
        Me.MainOptions.Controls.Add(Me.Label51)
        Me.MainOptions.Controls.Add(Me.CheckBalloonAlerts)
        Me.MainOptions.Controls.Add(Me.Label46)
        Me.MainOptions.Controls.Add(Me.CheckMinimizeToTray)
        Me.MainOptions.Controls.Add(Me.Label45)
        Me.MainOptions.Controls.Add(Me.PingInterval)
        Me.MainOptions.Controls.Add(Me.UptimeLabel)
        Me.MainOptions.Controls.Add(Me.Label2)
        Me.MainOptions.Controls.Add(Me.LblPingInterval)
        Me.MainOptions.Controls.Add(Me.CheckDeviationMode)
        Me.MainOptions.Controls.Add(Me.Label25)
        Me.MainOptions.Controls.Add(Me.ChkOfflineAlertEmail)
        Me.MainOptions.Controls.Add(Me.TotalPingIntervalsLabel)
        Me.MainOptions.Controls.Add(Me.CheckAvg)
        Me.MainOptions.Controls.Add(Me.Label10)
        Me.MainOptions.Controls.Add(Me.Label21)
        Me.MainOptions.Controls.Add(Me.CheckSent)
        Me.MainOptions.Controls.Add(Me.ChkOfflineAlertSound)
        Me.MainOptions.Controls.Add(Me.CheckMin)
        Me.MainOptions.Controls.Add(Me.CheckLossAlertOKEmail)
        Me.MainOptions.Controls.Add(Me.Label12)
        Me.MainOptions.Controls.Add(Me.CheckLossAlertEmail)
        Me.MainOptions.Controls.Add(Me.Label1)
        Me.MainOptions.Controls.Add(Me.Label31)
        Me.MainOptions.Controls.Add(Me.Label9)
        Me.MainOptions.Controls.Add(Me.Label30)
        Me.MainOptions.Controls.Add(Me.CheckMax)
        Me.MainOptions.Controls.Add(Me.Label29)
        Me.MainOptions.Controls.Add(Me.Label11)
        Me.MainOptions.Controls.Add(Me.CheckLossAlertOKSound)
        Me.MainOptions.Controls.Add(Me.CheckReply)
        Me.MainOptions.Controls.Add(Me.Label28)
        Me.MainOptions.Controls.Add(Me.Label13)
        Me.MainOptions.Controls.Add(Me.CheckLossAlertSound)
        Me.MainOptions.Controls.Add(Me.CheckLost)
        Me.MainOptions.Controls.Add(Me.Label14)
        Me.MainOptions.Controls.Add(Me.Label15)
        Me.MainOptions.Controls.Add(Me.Label16)
        Me.MainOptions.Controls.Add(Me.PingIntervalBar)
        Me.MainOptions.Controls.Add(Me.CheckLatencyAlertOKEmail)
        Me.MainOptions.Controls.Add(Me.Label26)
        Me.MainOptions.Controls.Add(Me.Label18)
        Me.MainOptions.Controls.Add(Me.CheckLatencyAlertOKSound)
        Me.MainOptions.Controls.Add(Me.Label19)
        Me.MainOptions.Controls.Add(Me.ChkOnlineAlertEmail)
        Me.MainOptions.Controls.Add(Me.CheckLatencyAlertEmail)
        Me.MainOptions.Controls.Add(Me.Label24)
        Me.MainOptions.Controls.Add(Me.CheckLatencyAlertSound)
        Me.MainOptions.Controls.Add(Me.ChkOnlineAlertSound)
        Me.MainOptions.Controls.Add(Me.Label17)
        Me.MainOptions.Controls.Add(Me.Label23)
        Me.MainOptions.Controls.Add(Me.Label22)
        Me.MainOptions.Controls.Add(Me.AveragingPeriod)
        Me.MainOptions.Controls.Add(Me.PictureBox1)
        Me.MainOptions.Location = New System.Drawing.Point(4, 22)
        Me.MainOptions.Name = "MainOptions"
        Me.MainOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.MainOptions.Size = New System.Drawing.Size(608, 284)
        Me.MainOptions.TabIndex = 0
        Me.MainOptions.Text = "Monitor"
        '
        'CheckIP
        '
        Me.CheckIP.AutoSize = True
        Me.CheckIP.Location = New System.Drawing.Point(61, 85)
        Me.CheckIP.Name = "CheckIP"
        Me.CheckIP.Size = New System.Drawing.Size(15, 14)
        Me.CheckIP.TabIndex = 131
        Me.CheckIP.UseVisualStyleBackColor = True
        '
        'LabelIP
        '
        Me.LabelIP.AutoSize = True
        Me.LabelIP.ForeColor = System.Drawing.Color.Yellow
        Me.LabelIP.Location = New System.Drawing.Point(24, 85)
        Me.LabelIP.Name = "LabelIP"
        Me.LabelIP.Size = New System.Drawing.Size(20, 13)
        Me.LabelIP.TabIndex = 130
        Me.LabelIP.Text = "IP:"
        '
        'CheckAddress
        '
        Me.CheckAddress.AutoSize = True
        Me.CheckAddress.Location = New System.Drawing.Point(61, 69)
        Me.CheckAddress.Name = "CheckAddress"
        Me.CheckAddress.Size = New System.Drawing.Size(15, 14)
        Me.CheckAddress.TabIndex = 129
        Me.CheckAddress.UseVisualStyleBackColor = True
        '
        'LabelAddress
        '
        Me.LabelAddress.AutoSize = True
        Me.LabelAddress.ForeColor = System.Drawing.Color.Yellow
        Me.LabelAddress.Location = New System.Drawing.Point(24, 69)
        Me.LabelAddress.Name = "LabelAddress"
        Me.LabelAddress.Size = New System.Drawing.Size(32, 13)
        Me.LabelAddress.TabIndex = 128
        Me.LabelAddress.Text = "Addr:"
        '
        'CheckStartAsService
        '
        Me.CheckStartAsService.AutoSize = True
        Me.CheckStartAsService.Location = New System.Drawing.Point(254, 262)
        Me.CheckStartAsService.Name = "CheckStartAsService"
        Me.CheckStartAsService.Size = New System.Drawing.Size(15, 14)
        Me.CheckStartAsService.TabIndex = 126
        Me.CheckStartAsService.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.ForeColor = System.Drawing.Color.Yellow
        Me.Label53.Location = New System.Drawing.Point(24, 263)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(179, 13)
        Me.Label53.TabIndex = 125
        Me.Label53.Text = "Run as a service in the background:"
        '
        'CheckStartWithWindows
        '
        Me.CheckStartWithWindows.AutoSize = True
        Me.CheckStartWithWindows.Location = New System.Drawing.Point(254, 246)
        Me.CheckStartWithWindows.Name = "CheckStartWithWindows"
        Me.CheckStartWithWindows.Size = New System.Drawing.Size(15, 14)
        Me.CheckStartWithWindows.TabIndex = 124
        Me.CheckStartWithWindows.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.ForeColor = System.Drawing.Color.Yellow
        Me.Label52.Location = New System.Drawing.Point(24, 247)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(129, 13)
        Me.Label52.TabIndex = 123
        Me.Label52.Text = "Run on Windows Startup:"
        '
        'CheckStartMinimized
        '
        Me.CheckStartMinimized.AutoSize = True
        Me.CheckStartMinimized.Location = New System.Drawing.Point(254, 230)
        Me.CheckStartMinimized.Name = "CheckStartMinimized"
        Me.CheckStartMinimized.Size = New System.Drawing.Size(15, 14)
        Me.CheckStartMinimized.TabIndex = 122
        Me.CheckStartMinimized.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.ForeColor = System.Drawing.Color.Yellow
        Me.Label51.Location = New System.Drawing.Point(24, 231)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(81, 13)
        Me.Label51.TabIndex = 121
        Me.Label51.Text = "Start Minimized:"
        '
        'CheckBalloonAlerts
        '
        Me.CheckBalloonAlerts.AutoSize = True
        Me.CheckBalloonAlerts.Location = New System.Drawing.Point(254, 214)
        Me.CheckBalloonAlerts.Name = "CheckBalloonAlerts"
        Me.CheckBalloonAlerts.Size = New System.Drawing.Size(15, 14)
        Me.CheckBalloonAlerts.TabIndex = 82
        Me.CheckBalloonAlerts.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Yellow
        Me.Label46.Location = New System.Drawing.Point(24, 215)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(221, 13)
        Me.Label46.TabIndex = 81
        Me.Label46.Text = "Show Balloon Alerts When Minimized to Tray:"
        '
        'CheckMinimizeToTray
        '
        Me.CheckMinimizeToTray.AutoSize = True
        Me.CheckMinimizeToTray.Location = New System.Drawing.Point(254, 198)
        Me.CheckMinimizeToTray.Name = "CheckMinimizeToTray"
        Me.CheckMinimizeToTray.Size = New System.Drawing.Size(15, 14)
        Me.CheckMinimizeToTray.TabIndex = 80
        Me.CheckMinimizeToTray.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Yellow
        Me.Label45.Location = New System.Drawing.Point(24, 199)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(225, 13)
        Me.Label45.TabIndex = 79
        Me.Label45.Text = "Minimize to the Notification Area(System Tray):"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.SmallSymeViaLogo
        Me.PictureBox1.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(295, 67)
        Me.PictureBox1.TabIndex = 127
        Me.PictureBox1.TabStop = False
        '
        'TabGraphOptions
        '
        Me.TabGraphOptions.BackColor = System.Drawing.Color.Black
        Me.TabGraphOptions.Controls.Add(Me.PictureBox13)
        Me.TabGraphOptions.Controls.Add(Me.Label70)
        Me.TabGraphOptions.Controls.Add(Me.TextGraphLineThickness)
        Me.TabGraphOptions.Controls.Add(Me.CheckGraphLatencyLimits)
        Me.TabGraphOptions.Controls.Add(Me.CheckGraphDeviationMovingAverage)
        Me.TabGraphOptions.Controls.Add(Me.Label68)
        Me.TabGraphOptions.Controls.Add(Me.CheckGraphDeviationAverage)
        Me.TabGraphOptions.Controls.Add(Me.Label69)
        Me.TabGraphOptions.Controls.Add(Me.CheckGraphMachineMovingAverage)
        Me.TabGraphOptions.Controls.Add(Me.Label66)
        Me.TabGraphOptions.Controls.Add(Me.PictureBox8)
        Me.TabGraphOptions.Controls.Add(Me.PictureBox14)
        Me.TabGraphOptions.Controls.Add(Me.PictureBox15)
        Me.TabGraphOptions.Controls.Add(Me.ComboGraphType)
        Me.TabGraphOptions.Controls.Add(Me.Label67)
        Me.TabGraphOptions.Controls.Add(Me.CheckGraphMachineAverage)
        Me.TabGraphOptions.Controls.Add(Me.Label64)
        Me.TabGraphOptions.Controls.Add(Me.Label44)
        Me.TabGraphOptions.Controls.Add(Me.CheckShowGraph)
        Me.TabGraphOptions.Controls.Add(Me.PictureBox6)
        Me.TabGraphOptions.Controls.Add(Me.PictureBox7)
        Me.TabGraphOptions.Controls.Add(Me.ComboDefaultGraph)
        Me.TabGraphOptions.Controls.Add(Me.Label50)
        Me.TabGraphOptions.Controls.Add(Me.Label20)
        Me.TabGraphOptions.Location = New System.Drawing.Point(4, 22)
        Me.TabGraphOptions.Name = "TabGraphOptions"
        Me.TabGraphOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGraphOptions.Size = New System.Drawing.Size(608, 284)
        Me.TabGraphOptions.TabIndex = 6
        Me.TabGraphOptions.Text = "Graph Options"
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(155, 2)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(295, 67)
        Me.PictureBox13.TabIndex = 143
        Me.PictureBox13.TabStop = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Yellow
        Me.Label70.Location = New System.Drawing.Point(179, 147)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(118, 13)
        Me.Label70.TabIndex = 142
        Me.Label70.Text = "Graph Line Thickness:"
        '
        'TextGraphLineThickness
        '
        Me.TextGraphLineThickness.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextGraphLineThickness.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextGraphLineThickness.ForeColor = System.Drawing.Color.White
        Me.TextGraphLineThickness.Location = New System.Drawing.Point(322, 147)
        Me.TextGraphLineThickness.Name = "TextGraphLineThickness"
        Me.TextGraphLineThickness.Size = New System.Drawing.Size(48, 13)
        Me.TextGraphLineThickness.TabIndex = 125
        '
        'CheckGraphLatencyLimits
        '
        Me.CheckGraphLatencyLimits.AutoSize = True
        Me.CheckGraphLatencyLimits.Checked = True
        Me.CheckGraphLatencyLimits.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckGraphLatencyLimits.Location = New System.Drawing.Point(322, 164)
        Me.CheckGraphLatencyLimits.Name = "CheckGraphLatencyLimits"
        Me.CheckGraphLatencyLimits.Size = New System.Drawing.Size(15, 14)
        Me.CheckGraphLatencyLimits.TabIndex = 129
        Me.CheckGraphLatencyLimits.UseVisualStyleBackColor = True
        '
        'CheckGraphDeviationMovingAverage
        '
        Me.CheckGraphDeviationMovingAverage.AutoSize = True
        Me.CheckGraphDeviationMovingAverage.Checked = True
        Me.CheckGraphDeviationMovingAverage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckGraphDeviationMovingAverage.Location = New System.Drawing.Point(322, 236)
        Me.CheckGraphDeviationMovingAverage.Name = "CheckGraphDeviationMovingAverage"
        Me.CheckGraphDeviationMovingAverage.Size = New System.Drawing.Size(15, 14)
        Me.CheckGraphDeviationMovingAverage.TabIndex = 141
        Me.CheckGraphDeviationMovingAverage.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Yellow
        Me.Label68.Location = New System.Drawing.Point(179, 236)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(145, 13)
        Me.Label68.TabIndex = 140
        Me.Label68.Text = "Moving Deviation Average:"
        '
        'CheckGraphDeviationAverage
        '
        Me.CheckGraphDeviationAverage.AutoSize = True
        Me.CheckGraphDeviationAverage.Checked = True
        Me.CheckGraphDeviationAverage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckGraphDeviationAverage.Location = New System.Drawing.Point(322, 218)
        Me.CheckGraphDeviationAverage.Name = "CheckGraphDeviationAverage"
        Me.CheckGraphDeviationAverage.Size = New System.Drawing.Size(15, 14)
        Me.CheckGraphDeviationAverage.TabIndex = 139
        Me.CheckGraphDeviationAverage.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.Yellow
        Me.Label69.Location = New System.Drawing.Point(179, 218)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(103, 13)
        Me.Label69.TabIndex = 138
        Me.Label69.Text = "Deviation Average:"
        '
        'CheckGraphMachineMovingAverage
        '
        Me.CheckGraphMachineMovingAverage.AutoSize = True
        Me.CheckGraphMachineMovingAverage.Checked = True
        Me.CheckGraphMachineMovingAverage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckGraphMachineMovingAverage.Location = New System.Drawing.Point(322, 200)
        Me.CheckGraphMachineMovingAverage.Name = "CheckGraphMachineMovingAverage"
        Me.CheckGraphMachineMovingAverage.Size = New System.Drawing.Size(15, 14)
        Me.CheckGraphMachineMovingAverage.TabIndex = 137
        Me.CheckGraphMachineMovingAverage.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Yellow
        Me.Label66.Location = New System.Drawing.Point(179, 200)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(140, 13)
        Me.Label66.TabIndex = 136
        Me.Label66.Text = "Moving Machine Average:"
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(318, 125)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(142, 4)
        Me.PictureBox8.TabIndex = 125
        Me.PictureBox8.TabStop = False
        '
        'PictureBox14
        '
        Me.PictureBox14.Location = New System.Drawing.Point(312, 120)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(10, 26)
        Me.PictureBox14.TabIndex = 135
        Me.PictureBox14.TabStop = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Location = New System.Drawing.Point(318, 143)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(142, 10)
        Me.PictureBox15.TabIndex = 134
        Me.PictureBox15.TabStop = False
        '
        'ComboGraphType
        '
        Me.ComboGraphType.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ComboGraphType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboGraphType.ForeColor = System.Drawing.Color.White
        Me.ComboGraphType.FormattingEnabled = True
        Me.ComboGraphType.Items.AddRange(New Object() {"Bar", "Line", "Bar and Line"})
        Me.ComboGraphType.Location = New System.Drawing.Point(321, 126)
        Me.ComboGraphType.Name = "ComboGraphType"
        Me.ComboGraphType.Size = New System.Drawing.Size(130, 21)
        Me.ComboGraphType.TabIndex = 124
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Yellow
        Me.Label67.Location = New System.Drawing.Point(179, 129)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(68, 13)
        Me.Label67.TabIndex = 132
        Me.Label67.Text = "Graph Type:"
        '
        'CheckGraphMachineAverage
        '
        Me.CheckGraphMachineAverage.AutoSize = True
        Me.CheckGraphMachineAverage.Checked = True
        Me.CheckGraphMachineAverage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckGraphMachineAverage.Location = New System.Drawing.Point(322, 182)
        Me.CheckGraphMachineAverage.Name = "CheckGraphMachineAverage"
        Me.CheckGraphMachineAverage.Size = New System.Drawing.Size(15, 14)
        Me.CheckGraphMachineAverage.TabIndex = 131
        Me.CheckGraphMachineAverage.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Yellow
        Me.Label64.Location = New System.Drawing.Point(179, 182)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(98, 13)
        Me.Label64.TabIndex = 130
        Me.Label64.Text = "Machine Average:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Yellow
        Me.Label44.Location = New System.Drawing.Point(179, 164)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 13)
        Me.Label44.TabIndex = 128
        Me.Label44.Text = "Latency Limits:"
        '
        'CheckShowGraph
        '
        Me.CheckShowGraph.AutoSize = True
        Me.CheckShowGraph.Checked = True
        Me.CheckShowGraph.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckShowGraph.Location = New System.Drawing.Point(322, 93)
        Me.CheckShowGraph.Name = "CheckShowGraph"
        Me.CheckShowGraph.Size = New System.Drawing.Size(15, 14)
        Me.CheckShowGraph.TabIndex = 122
        Me.CheckShowGraph.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(312, 101)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(149, 10)
        Me.PictureBox6.TabIndex = 127
        Me.PictureBox6.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(312, 101)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(10, 26)
        Me.PictureBox7.TabIndex = 126
        Me.PictureBox7.TabStop = False
        '
        'ComboDefaultGraph
        '
        Me.ComboDefaultGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ComboDefaultGraph.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboDefaultGraph.ForeColor = System.Drawing.Color.White
        Me.ComboDefaultGraph.FormattingEnabled = True
        Me.ComboDefaultGraph.Location = New System.Drawing.Point(321, 108)
        Me.ComboDefaultGraph.Name = "ComboDefaultGraph"
        Me.ComboDefaultGraph.Size = New System.Drawing.Size(130, 21)
        Me.ComboDefaultGraph.TabIndex = 123
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Yellow
        Me.Label50.Location = New System.Drawing.Point(179, 111)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(83, 13)
        Me.Label50.TabIndex = 123
        Me.Label50.Text = "Default Graph:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Yellow
        Me.Label20.Location = New System.Drawing.Point(179, 93)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(74, 13)
        Me.Label20.TabIndex = 121
        Me.Label20.Text = "Show Graph:"
        '
        'EmailServers
        '
        Me.EmailServers.BackColor = System.Drawing.Color.Black
        Me.EmailServers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EmailServers.Controls.Add(Me.ButtonRemoveEmailAccount)
        Me.EmailServers.Controls.Add(Me.ButtonNewEmailAccount)
        Me.EmailServers.Controls.Add(Me.DGEmail)
        Me.EmailServers.Controls.Add(Me.ButtonSendTestEmail)
        Me.EmailServers.Controls.Add(Me.Panel1)
        Me.EmailServers.Location = New System.Drawing.Point(4, 22)
        Me.EmailServers.Name = "EmailServers"
        Me.EmailServers.Padding = New System.Windows.Forms.Padding(3)
        Me.EmailServers.Size = New System.Drawing.Size(608, 284)
        Me.EmailServers.TabIndex = 1
        Me.EmailServers.Text = "Email Servers"
        '
        'ButtonRemoveEmailAccount
        '
        Me.ButtonRemoveEmailAccount.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonRemoveEmailAccount.Location = New System.Drawing.Point(306, 207)
        Me.ButtonRemoveEmailAccount.Name = "ButtonRemoveEmailAccount"
        Me.ButtonRemoveEmailAccount.Size = New System.Drawing.Size(150, 21)
        Me.ButtonRemoveEmailAccount.TabIndex = 44
        Me.ButtonRemoveEmailAccount.Text = "Remove Email Account"
        Me.ButtonRemoveEmailAccount.UseVisualStyleBackColor = False
        '
        'ButtonNewEmailAccount
        '
        Me.ButtonNewEmailAccount.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonNewEmailAccount.Location = New System.Drawing.Point(306, 180)
        Me.ButtonNewEmailAccount.Name = "ButtonNewEmailAccount"
        Me.ButtonNewEmailAccount.Size = New System.Drawing.Size(150, 21)
        Me.ButtonNewEmailAccount.TabIndex = 28
        Me.ButtonNewEmailAccount.Text = "New Email Account"
        Me.ButtonNewEmailAccount.UseVisualStyleBackColor = False
        '
        'DGEmail
        '
        Me.DGEmail.AllowUserToAddRows = False
        Me.DGEmail.AllowUserToDeleteRows = False
        Me.DGEmail.AllowUserToResizeColumns = False
        Me.DGEmail.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGEmail.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGEmail.BackgroundColor = System.Drawing.Color.DimGray
        Me.DGEmail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGEmail.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGEmail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DGEmail.ColumnHeadersHeight = 15
        Me.DGEmail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGEmail.ColumnHeadersVisible = False
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGEmail.DefaultCellStyle = DataGridViewCellStyle11
        Me.DGEmail.GridColor = System.Drawing.Color.Gray
        Me.DGEmail.Location = New System.Drawing.Point(0, 0)
        Me.DGEmail.MultiSelect = False
        Me.DGEmail.Name = "DGEmail"
        Me.DGEmail.ReadOnly = True
        Me.DGEmail.RowHeadersVisible = False
        Me.DGEmail.Size = New System.Drawing.Size(611, 166)
        Me.DGEmail.TabIndex = 42
        Me.DGEmail.TabStop = False
        '
        'EmailTemplates
        '
        Me.EmailTemplates.BackColor = System.Drawing.Color.Black
        Me.EmailTemplates.Controls.Add(Me.PictureBox3)
        Me.EmailTemplates.Controls.Add(Me.PacketLossLabelDescr)
        Me.EmailTemplates.Controls.Add(Me.PacketLossLabel)
        Me.EmailTemplates.Controls.Add(Me.LabelTimeLimitDescr)
        Me.EmailTemplates.Controls.Add(Me.LabelTimeLimit)
        Me.EmailTemplates.Controls.Add(Me.latencylabeldescr)
        Me.EmailTemplates.Controls.Add(Me.latencylabel)
        Me.EmailTemplates.Controls.Add(Me.Label27)
        Me.EmailTemplates.Controls.Add(Me.Label32)
        Me.EmailTemplates.Controls.Add(Me.Label33)
        Me.EmailTemplates.Controls.Add(Me.Label34)
        Me.EmailTemplates.Controls.Add(Me.Label35)
        Me.EmailTemplates.Controls.Add(Me.Label36)
        Me.EmailTemplates.Controls.Add(Me.Label37)
        Me.EmailTemplates.Controls.Add(Me.Label38)
        Me.EmailTemplates.Controls.Add(Me.Label39)
        Me.EmailTemplates.Controls.Add(Me.TxtEmailBody)
        Me.EmailTemplates.Controls.Add(Me.Label40)
        Me.EmailTemplates.Controls.Add(Me.TxtEmailSubject)
        Me.EmailTemplates.Controls.Add(Me.Label41)
        Me.EmailTemplates.Controls.Add(Me.PictureBox4)
        Me.EmailTemplates.Controls.Add(Me.PictureBox2)
        Me.EmailTemplates.Controls.Add(Me.Template)
        Me.EmailTemplates.Location = New System.Drawing.Point(4, 22)
        Me.EmailTemplates.Name = "EmailTemplates"
        Me.EmailTemplates.Size = New System.Drawing.Size(608, 284)
        Me.EmailTemplates.TabIndex = 2
        Me.EmailTemplates.Text = "Email Templates"
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(52, -3)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(149, 10)
        Me.PictureBox3.TabIndex = 116
        Me.PictureBox3.TabStop = False
        '
        'PacketLossLabelDescr
        '
        Me.PacketLossLabelDescr.AutoSize = True
        Me.PacketLossLabelDescr.ForeColor = System.Drawing.Color.Yellow
        Me.PacketLossLabelDescr.Location = New System.Drawing.Point(440, 108)
        Me.PacketLossLabelDescr.Name = "PacketLossLabelDescr"
        Me.PacketLossLabelDescr.Size = New System.Drawing.Size(77, 13)
        Me.PacketLossLabelDescr.TabIndex = 115
        Me.PacketLossLabelDescr.Text = "Packet Loss %"
        '
        'PacketLossLabel
        '
        Me.PacketLossLabel.AutoSize = True
        Me.PacketLossLabel.ForeColor = System.Drawing.Color.Yellow
        Me.PacketLossLabel.Location = New System.Drawing.Point(365, 108)
        Me.PacketLossLabel.Name = "PacketLossLabel"
        Me.PacketLossLabel.Size = New System.Drawing.Size(71, 13)
        Me.PacketLossLabel.TabIndex = 114
        Me.PacketLossLabel.Text = "%PacketLoss"
        '
        'LabelTimeLimitDescr
        '
        Me.LabelTimeLimitDescr.AutoSize = True
        Me.LabelTimeLimitDescr.ForeColor = System.Drawing.Color.Yellow
        Me.LabelTimeLimitDescr.Location = New System.Drawing.Point(440, 82)
        Me.LabelTimeLimitDescr.Name = "LabelTimeLimitDescr"
        Me.LabelTimeLimitDescr.Size = New System.Drawing.Size(167, 13)
        Me.LabelTimeLimitDescr.TabIndex = 113
        Me.LabelTimeLimitDescr.Text = "Time Delay Before Alert is Tripped"
        '
        'LabelTimeLimit
        '
        Me.LabelTimeLimit.AutoSize = True
        Me.LabelTimeLimit.ForeColor = System.Drawing.Color.Yellow
        Me.LabelTimeLimit.Location = New System.Drawing.Point(365, 82)
        Me.LabelTimeLimit.Name = "LabelTimeLimit"
        Me.LabelTimeLimit.Size = New System.Drawing.Size(59, 13)
        Me.LabelTimeLimit.TabIndex = 112
        Me.LabelTimeLimit.Text = "%TimeLimit"
        '
        'latencylabeldescr
        '
        Me.latencylabeldescr.AutoSize = True
        Me.latencylabeldescr.ForeColor = System.Drawing.Color.Yellow
        Me.latencylabeldescr.Location = New System.Drawing.Point(440, 95)
        Me.latencylabeldescr.Name = "latencylabeldescr"
        Me.latencylabeldescr.Size = New System.Drawing.Size(95, 13)
        Me.latencylabeldescr.TabIndex = 111
        Me.latencylabeldescr.Text = "Latency Threshold"
        '
        'latencylabel
        '
        Me.latencylabel.AutoSize = True
        Me.latencylabel.ForeColor = System.Drawing.Color.Yellow
        Me.latencylabel.Location = New System.Drawing.Point(365, 95)
        Me.latencylabel.Name = "latencylabel"
        Me.latencylabel.Size = New System.Drawing.Size(28, 13)
        Me.latencylabel.TabIndex = 110
        Me.latencylabel.Text = "%ms"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Yellow
        Me.Label27.Location = New System.Drawing.Point(440, 69)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(138, 13)
        Me.Label27.TabIndex = 108
        Me.Label27.Text = "Date and Time of the Event"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Yellow
        Me.Label32.Location = New System.Drawing.Point(365, 69)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(38, 13)
        Me.Label32.TabIndex = 107
        Me.Label32.Text = "%Date"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Yellow
        Me.Label33.Location = New System.Drawing.Point(440, 56)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(104, 13)
        Me.Label33.TabIndex = 106
        Me.Label33.Text = "Machine IP/Address"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.Yellow
        Me.Label34.Location = New System.Drawing.Point(440, 43)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(79, 13)
        Me.Label34.TabIndex = 105
        Me.Label34.Text = "Machine Name"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(440, 26)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(63, 13)
        Me.Label35.TabIndex = 104
        Me.Label35.Text = "Description:"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Yellow
        Me.Label36.Location = New System.Drawing.Point(365, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(53, 13)
        Me.Label36.TabIndex = 103
        Me.Label36.Text = "%Address"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Yellow
        Me.Label37.Location = New System.Drawing.Point(365, 43)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(43, 13)
        Me.Label37.TabIndex = 102
        Me.Label37.Text = "%Name"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.Location = New System.Drawing.Point(365, 26)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(34, 13)
        Me.Label38.TabIndex = 101
        Me.Label38.Text = "Tags:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Yellow
        Me.Label39.Location = New System.Drawing.Point(3, 42)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(34, 13)
        Me.Label39.TabIndex = 100
        Me.Label39.Text = "Body:"
        '
        'TxtEmailBody
        '
        Me.TxtEmailBody.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TxtEmailBody.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtEmailBody.ForeColor = System.Drawing.Color.White
        Me.TxtEmailBody.Location = New System.Drawing.Point(62, 42)
        Me.TxtEmailBody.Multiline = True
        Me.TxtEmailBody.Name = "TxtEmailBody"
        Me.TxtEmailBody.Size = New System.Drawing.Size(297, 237)
        Me.TxtEmailBody.TabIndex = 95
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Yellow
        Me.Label40.Location = New System.Drawing.Point(3, 25)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(46, 13)
        Me.Label40.TabIndex = 98
        Me.Label40.Text = "Subject:"
        '
        'TxtEmailSubject
        '
        Me.TxtEmailSubject.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TxtEmailSubject.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtEmailSubject.ForeColor = System.Drawing.Color.White
        Me.TxtEmailSubject.Location = New System.Drawing.Point(62, 25)
        Me.TxtEmailSubject.Name = "TxtEmailSubject"
        Me.TxtEmailSubject.Size = New System.Drawing.Size(297, 13)
        Me.TxtEmailSubject.TabIndex = 94
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Yellow
        Me.Label41.Location = New System.Drawing.Point(3, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(54, 13)
        Me.Label41.TabIndex = 94
        Me.Label41.Text = "Template:"
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(52, -1)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(10, 26)
        Me.PictureBox4.TabIndex = 96
        Me.PictureBox4.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(58, 21)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(231, 16)
        Me.PictureBox2.TabIndex = 95
        Me.PictureBox2.TabStop = False
        '
        'Template
        '
        Me.Template.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Template.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Template.ForeColor = System.Drawing.Color.White
        Me.Template.FormattingEnabled = True
        Me.Template.Items.AddRange(New Object() {"Offline", "Online", "Latency Over Threshold", "Latency Under Threshold", "Loss Over Threshold", "Loss Under Threshold"})
        Me.Template.Location = New System.Drawing.Point(61, 4)
        Me.Template.Name = "Template"
        Me.Template.Size = New System.Drawing.Size(130, 21)
        Me.Template.TabIndex = 93
        '
        'TabWebMonitor
        '
        Me.TabWebMonitor.BackColor = System.Drawing.Color.Black
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableIP)
        Me.TabWebMonitor.Controls.Add(Me.Label71)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableAddress)
        Me.TabWebMonitor.Controls.Add(Me.Label72)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableAvg)
        Me.TabWebMonitor.Controls.Add(Me.Label73)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableSent)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableMin)
        Me.TabWebMonitor.Controls.Add(Me.Label74)
        Me.TabWebMonitor.Controls.Add(Me.Label75)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableMax)
        Me.TabWebMonitor.Controls.Add(Me.Label76)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableReply)
        Me.TabWebMonitor.Controls.Add(Me.Label77)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebTableLost)
        Me.TabWebMonitor.Controls.Add(Me.Label78)
        Me.TabWebMonitor.Controls.Add(Me.Label79)
        Me.TabWebMonitor.Controls.Add(Me.TextFTPDestination)
        Me.TabWebMonitor.Controls.Add(Me.LabelFTPDestination)
        Me.TabWebMonitor.Controls.Add(Me.TextFTPPort)
        Me.TabWebMonitor.Controls.Add(Me.LabelFTPPort)
        Me.TabWebMonitor.Controls.Add(Me.TextFTPPassword)
        Me.TabWebMonitor.Controls.Add(Me.LabelFTPPassword)
        Me.TabWebMonitor.Controls.Add(Me.TextFTPUserName)
        Me.TabWebMonitor.Controls.Add(Me.LabelFTPUserName)
        Me.TabWebMonitor.Controls.Add(Me.Label62)
        Me.TabWebMonitor.Controls.Add(Me.ButtonHTMLFilePath)
        Me.TabWebMonitor.Controls.Add(Me.TextWebMonitorPath)
        Me.TabWebMonitor.Controls.Add(Me.TextWebMonitorInterval)
        Me.TabWebMonitor.Controls.Add(Me.PictureBox10)
        Me.TabWebMonitor.Controls.Add(Me.PictureBox11)
        Me.TabWebMonitor.Controls.Add(Me.PictureBox12)
        Me.TabWebMonitor.Controls.Add(Me.ComboWebMonitorUploadMethod)
        Me.TabWebMonitor.Controls.Add(Me.PictureBox5)
        Me.TabWebMonitor.Controls.Add(Me.Label49)
        Me.TabWebMonitor.Controls.Add(Me.Label47)
        Me.TabWebMonitor.Controls.Add(Me.TextWebMonitorGraphHeight)
        Me.TabWebMonitor.Controls.Add(Me.ChkWebMonitorGraph)
        Me.TabWebMonitor.Controls.Add(Me.Label48)
        Me.TabWebMonitor.Controls.Add(Me.LabelWebMonitorPath)
        Me.TabWebMonitor.Controls.Add(Me.Label43)
        Me.TabWebMonitor.Controls.Add(Me.TextWebMonitorPageInterval)
        Me.TabWebMonitor.Controls.Add(Me.Label42)
        Me.TabWebMonitor.Controls.Add(Me.CheckWebMonitor)
        Me.TabWebMonitor.Controls.Add(Me.LabelEnableWebMonitor)
        Me.TabWebMonitor.Location = New System.Drawing.Point(4, 22)
        Me.TabWebMonitor.Name = "TabWebMonitor"
        Me.TabWebMonitor.Padding = New System.Windows.Forms.Padding(3)
        Me.TabWebMonitor.Size = New System.Drawing.Size(608, 284)
        Me.TabWebMonitor.TabIndex = 3
        Me.TabWebMonitor.Text = "Web Monitor"
        '
        'CheckWebTableIP
        '
        Me.CheckWebTableIP.AutoSize = True
        Me.CheckWebTableIP.Location = New System.Drawing.Point(572, 103)
        Me.CheckWebTableIP.Name = "CheckWebTableIP"
        Me.CheckWebTableIP.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableIP.TabIndex = 157
        Me.CheckWebTableIP.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.ForeColor = System.Drawing.Color.Yellow
        Me.Label71.Location = New System.Drawing.Point(535, 103)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(20, 13)
        Me.Label71.TabIndex = 156
        Me.Label71.Text = "IP:"
        '
        'CheckWebTableAddress
        '
        Me.CheckWebTableAddress.AutoSize = True
        Me.CheckWebTableAddress.Location = New System.Drawing.Point(572, 87)
        Me.CheckWebTableAddress.Name = "CheckWebTableAddress"
        Me.CheckWebTableAddress.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableAddress.TabIndex = 155
        Me.CheckWebTableAddress.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.ForeColor = System.Drawing.Color.Yellow
        Me.Label72.Location = New System.Drawing.Point(535, 87)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(32, 13)
        Me.Label72.TabIndex = 154
        Me.Label72.Text = "Addr:"
        '
        'CheckWebTableAvg
        '
        Me.CheckWebTableAvg.AutoSize = True
        Me.CheckWebTableAvg.Location = New System.Drawing.Point(572, 119)
        Me.CheckWebTableAvg.Name = "CheckWebTableAvg"
        Me.CheckWebTableAvg.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableAvg.TabIndex = 142
        Me.CheckWebTableAvg.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.ForeColor = System.Drawing.Color.Yellow
        Me.Label73.Location = New System.Drawing.Point(535, 135)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(27, 13)
        Me.Label73.TabIndex = 143
        Me.Label73.Text = "Min:"
        '
        'CheckWebTableSent
        '
        Me.CheckWebTableSent.AutoSize = True
        Me.CheckWebTableSent.Checked = True
        Me.CheckWebTableSent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckWebTableSent.Location = New System.Drawing.Point(572, 167)
        Me.CheckWebTableSent.Name = "CheckWebTableSent"
        Me.CheckWebTableSent.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableSent.TabIndex = 148
        Me.CheckWebTableSent.UseVisualStyleBackColor = True
        '
        'CheckWebTableMin
        '
        Me.CheckWebTableMin.AutoSize = True
        Me.CheckWebTableMin.Location = New System.Drawing.Point(572, 135)
        Me.CheckWebTableMin.Name = "CheckWebTableMin"
        Me.CheckWebTableMin.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableMin.TabIndex = 144
        Me.CheckWebTableMin.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.ForeColor = System.Drawing.Color.Yellow
        Me.Label74.Location = New System.Drawing.Point(535, 167)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(32, 13)
        Me.Label74.TabIndex = 147
        Me.Label74.Text = "Sent:"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.ForeColor = System.Drawing.Color.Yellow
        Me.Label75.Location = New System.Drawing.Point(535, 119)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(29, 13)
        Me.Label75.TabIndex = 141
        Me.Label75.Text = "Avg:"
        '
        'CheckWebTableMax
        '
        Me.CheckWebTableMax.AutoSize = True
        Me.CheckWebTableMax.Location = New System.Drawing.Point(572, 151)
        Me.CheckWebTableMax.Name = "CheckWebTableMax"
        Me.CheckWebTableMax.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableMax.TabIndex = 146
        Me.CheckWebTableMax.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.ForeColor = System.Drawing.Color.Yellow
        Me.Label76.Location = New System.Drawing.Point(535, 151)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(30, 13)
        Me.Label76.TabIndex = 145
        Me.Label76.Text = "Max:"
        '
        'CheckWebTableReply
        '
        Me.CheckWebTableReply.AutoSize = True
        Me.CheckWebTableReply.Checked = True
        Me.CheckWebTableReply.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckWebTableReply.Location = New System.Drawing.Point(572, 183)
        Me.CheckWebTableReply.Name = "CheckWebTableReply"
        Me.CheckWebTableReply.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableReply.TabIndex = 150
        Me.CheckWebTableReply.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.ForeColor = System.Drawing.Color.Yellow
        Me.Label77.Location = New System.Drawing.Point(535, 183)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(37, 13)
        Me.Label77.TabIndex = 149
        Me.Label77.Text = "Reply:"
        '
        'CheckWebTableLost
        '
        Me.CheckWebTableLost.AutoSize = True
        Me.CheckWebTableLost.Checked = True
        Me.CheckWebTableLost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckWebTableLost.Location = New System.Drawing.Point(572, 199)
        Me.CheckWebTableLost.Name = "CheckWebTableLost"
        Me.CheckWebTableLost.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebTableLost.TabIndex = 152
        Me.CheckWebTableLost.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.ForeColor = System.Drawing.Color.Yellow
        Me.Label78.Location = New System.Drawing.Point(535, 199)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(30, 13)
        Me.Label78.TabIndex = 151
        Me.Label78.Text = "Lost:"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.ForeColor = System.Drawing.Color.White
        Me.Label79.Location = New System.Drawing.Point(524, 71)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(76, 13)
        Me.Label79.TabIndex = 153
        Me.Label79.Text = "Web Columns:"
        '
        'TextFTPDestination
        '
        Me.TextFTPDestination.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextFTPDestination.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextFTPDestination.ForeColor = System.Drawing.Color.White
        Me.TextFTPDestination.Location = New System.Drawing.Point(174, 243)
        Me.TextFTPDestination.Name = "TextFTPDestination"
        Me.TextFTPDestination.Size = New System.Drawing.Size(326, 13)
        Me.TextFTPDestination.TabIndex = 18
        '
        'LabelFTPDestination
        '
        Me.LabelFTPDestination.AutoSize = True
        Me.LabelFTPDestination.ForeColor = System.Drawing.Color.Yellow
        Me.LabelFTPDestination.Location = New System.Drawing.Point(32, 243)
        Me.LabelFTPDestination.Name = "LabelFTPDestination"
        Me.LabelFTPDestination.Size = New System.Drawing.Size(111, 13)
        Me.LabelFTPDestination.TabIndex = 140
        Me.LabelFTPDestination.Text = "FTP Destination Path:"
        '
        'TextFTPPort
        '
        Me.TextFTPPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextFTPPort.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextFTPPort.ForeColor = System.Drawing.Color.White
        Me.TextFTPPort.Location = New System.Drawing.Point(174, 192)
        Me.TextFTPPort.Name = "TextFTPPort"
        Me.TextFTPPort.Size = New System.Drawing.Size(130, 13)
        Me.TextFTPPort.TabIndex = 15
        '
        'LabelFTPPort
        '
        Me.LabelFTPPort.AutoSize = True
        Me.LabelFTPPort.ForeColor = System.Drawing.Color.Yellow
        Me.LabelFTPPort.Location = New System.Drawing.Point(32, 192)
        Me.LabelFTPPort.Name = "LabelFTPPort"
        Me.LabelFTPPort.Size = New System.Drawing.Size(52, 13)
        Me.LabelFTPPort.TabIndex = 138
        Me.LabelFTPPort.Text = "FTP Port:"
        '
        'TextFTPPassword
        '
        Me.TextFTPPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextFTPPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextFTPPassword.ForeColor = System.Drawing.Color.White
        Me.TextFTPPassword.Location = New System.Drawing.Point(174, 226)
        Me.TextFTPPassword.Name = "TextFTPPassword"
        Me.TextFTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextFTPPassword.Size = New System.Drawing.Size(130, 13)
        Me.TextFTPPassword.TabIndex = 17
        '
        'LabelFTPPassword
        '
        Me.LabelFTPPassword.AutoSize = True
        Me.LabelFTPPassword.ForeColor = System.Drawing.Color.Yellow
        Me.LabelFTPPassword.Location = New System.Drawing.Point(32, 226)
        Me.LabelFTPPassword.Name = "LabelFTPPassword"
        Me.LabelFTPPassword.Size = New System.Drawing.Size(79, 13)
        Me.LabelFTPPassword.TabIndex = 136
        Me.LabelFTPPassword.Text = "FTP Password:"
        '
        'TextFTPUserName
        '
        Me.TextFTPUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextFTPUserName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextFTPUserName.ForeColor = System.Drawing.Color.White
        Me.TextFTPUserName.Location = New System.Drawing.Point(174, 209)
        Me.TextFTPUserName.Name = "TextFTPUserName"
        Me.TextFTPUserName.Size = New System.Drawing.Size(130, 13)
        Me.TextFTPUserName.TabIndex = 16
        '
        'LabelFTPUserName
        '
        Me.LabelFTPUserName.AutoSize = True
        Me.LabelFTPUserName.ForeColor = System.Drawing.Color.Yellow
        Me.LabelFTPUserName.Location = New System.Drawing.Point(32, 209)
        Me.LabelFTPUserName.Name = "LabelFTPUserName"
        Me.LabelFTPUserName.Size = New System.Drawing.Size(86, 13)
        Me.LabelFTPUserName.TabIndex = 134
        Me.LabelFTPUserName.Text = "FTP User Name:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Yellow
        Me.Label62.Location = New System.Drawing.Point(32, 156)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(131, 13)
        Me.Label62.TabIndex = 133
        Me.Label62.Text = "HTML File Export Method:"
        '
        'ButtonHTMLFilePath
        '
        Me.ButtonHTMLFilePath.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonHTMLFilePath.Location = New System.Drawing.Point(405, 170)
        Me.ButtonHTMLFilePath.Name = "ButtonHTMLFilePath"
        Me.ButtonHTMLFilePath.Size = New System.Drawing.Size(124, 22)
        Me.ButtonHTMLFilePath.TabIndex = 80
        Me.ButtonHTMLFilePath.Text = "Browe for file path..."
        Me.ButtonHTMLFilePath.UseVisualStyleBackColor = False
        '
        'TextWebMonitorPath
        '
        Me.TextWebMonitorPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextWebMonitorPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextWebMonitorPath.ForeColor = System.Drawing.Color.White
        Me.TextWebMonitorPath.Location = New System.Drawing.Point(174, 175)
        Me.TextWebMonitorPath.Name = "TextWebMonitorPath"
        Me.TextWebMonitorPath.Size = New System.Drawing.Size(213, 13)
        Me.TextWebMonitorPath.TabIndex = 14
        '
        'TextWebMonitorInterval
        '
        Me.TextWebMonitorInterval.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextWebMonitorInterval.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextWebMonitorInterval.ForeColor = System.Drawing.Color.White
        Me.TextWebMonitorInterval.Location = New System.Drawing.Point(174, 139)
        Me.TextWebMonitorInterval.Name = "TextWebMonitorInterval"
        Me.TextWebMonitorInterval.Size = New System.Drawing.Size(48, 13)
        Me.TextWebMonitorInterval.TabIndex = 12
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(165, 146)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(149, 10)
        Me.PictureBox10.TabIndex = 132
        Me.PictureBox10.TabStop = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(164, 148)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(10, 26)
        Me.PictureBox11.TabIndex = 131
        Me.PictureBox11.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(171, 171)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(231, 16)
        Me.PictureBox12.TabIndex = 130
        Me.PictureBox12.TabStop = False
        '
        'ComboWebMonitorUploadMethod
        '
        Me.ComboWebMonitorUploadMethod.AutoCompleteCustomSource.AddRange(New String() {"File", "FTP"})
        Me.ComboWebMonitorUploadMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ComboWebMonitorUploadMethod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboWebMonitorUploadMethod.ForeColor = System.Drawing.Color.White
        Me.ComboWebMonitorUploadMethod.FormattingEnabled = True
        Me.ComboWebMonitorUploadMethod.Items.AddRange(New Object() {"File", "FTP"})
        Me.ComboWebMonitorUploadMethod.Location = New System.Drawing.Point(173, 153)
        Me.ComboWebMonitorUploadMethod.Name = "ComboWebMonitorUploadMethod"
        Me.ComboWebMonitorUploadMethod.Size = New System.Drawing.Size(130, 21)
        Me.ComboWebMonitorUploadMethod.TabIndex = 13
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(155, 2)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(295, 67)
        Me.PictureBox5.TabIndex = 128
        Me.PictureBox5.TabStop = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.ForeColor = System.Drawing.Color.Yellow
        Me.Label49.Location = New System.Drawing.Point(228, 105)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(187, 13)
        Me.Label49.TabIndex = 85
        Me.Label49.Text = "(Based off currently selected machine)"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.ForeColor = System.Drawing.Color.Yellow
        Me.Label47.Location = New System.Drawing.Point(32, 122)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(137, 13)
        Me.Label47.TabIndex = 83
        Me.Label47.Text = "Web Monitor Graph Height:"
        '
        'TextWebMonitorGraphHeight
        '
        Me.TextWebMonitorGraphHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextWebMonitorGraphHeight.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextWebMonitorGraphHeight.ForeColor = System.Drawing.Color.White
        Me.TextWebMonitorGraphHeight.Location = New System.Drawing.Point(174, 122)
        Me.TextWebMonitorGraphHeight.Name = "TextWebMonitorGraphHeight"
        Me.TextWebMonitorGraphHeight.Size = New System.Drawing.Size(48, 13)
        Me.TextWebMonitorGraphHeight.TabIndex = 11
        '
        'ChkWebMonitorGraph
        '
        Me.ChkWebMonitorGraph.AutoSize = True
        Me.ChkWebMonitorGraph.Location = New System.Drawing.Point(174, 105)
        Me.ChkWebMonitorGraph.Name = "ChkWebMonitorGraph"
        Me.ChkWebMonitorGraph.Size = New System.Drawing.Size(15, 14)
        Me.ChkWebMonitorGraph.TabIndex = 10
        Me.ChkWebMonitorGraph.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.ForeColor = System.Drawing.Color.Yellow
        Me.Label48.Location = New System.Drawing.Point(32, 105)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(139, 13)
        Me.Label48.TabIndex = 81
        Me.Label48.Text = "Enable Web Monitor Graph:"
        '
        'LabelWebMonitorPath
        '
        Me.LabelWebMonitorPath.AutoSize = True
        Me.LabelWebMonitorPath.ForeColor = System.Drawing.Color.Yellow
        Me.LabelWebMonitorPath.Location = New System.Drawing.Point(32, 175)
        Me.LabelWebMonitorPath.Name = "LabelWebMonitorPath"
        Me.LabelWebMonitorPath.Size = New System.Drawing.Size(51, 13)
        Me.LabelWebMonitorPath.TabIndex = 27
        Me.LabelWebMonitorPath.Text = "File Path:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Yellow
        Me.Label43.Location = New System.Drawing.Point(32, 88)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(139, 13)
        Me.Label43.TabIndex = 25
        Me.Label43.Text = "Web Page Refresh Interval:"
        '
        'TextWebMonitorPageInterval
        '
        Me.TextWebMonitorPageInterval.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextWebMonitorPageInterval.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextWebMonitorPageInterval.ForeColor = System.Drawing.Color.White
        Me.TextWebMonitorPageInterval.Location = New System.Drawing.Point(174, 88)
        Me.TextWebMonitorPageInterval.Name = "TextWebMonitorPageInterval"
        Me.TextWebMonitorPageInterval.Size = New System.Drawing.Size(48, 13)
        Me.TextWebMonitorPageInterval.TabIndex = 9
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Yellow
        Me.Label42.Location = New System.Drawing.Point(32, 139)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(130, 13)
        Me.Label42.TabIndex = 23
        Me.Label42.Text = "HTML File Export Interval:"
        '
        'CheckWebMonitor
        '
        Me.CheckWebMonitor.AutoSize = True
        Me.CheckWebMonitor.Location = New System.Drawing.Point(174, 71)
        Me.CheckWebMonitor.Name = "CheckWebMonitor"
        Me.CheckWebMonitor.Size = New System.Drawing.Size(15, 14)
        Me.CheckWebMonitor.TabIndex = 8
        Me.CheckWebMonitor.UseVisualStyleBackColor = True
        '
        'LabelEnableWebMonitor
        '
        Me.LabelEnableWebMonitor.AutoSize = True
        Me.LabelEnableWebMonitor.ForeColor = System.Drawing.Color.Yellow
        Me.LabelEnableWebMonitor.Location = New System.Drawing.Point(32, 72)
        Me.LabelEnableWebMonitor.Name = "LabelEnableWebMonitor"
        Me.LabelEnableWebMonitor.Size = New System.Drawing.Size(107, 13)
        Me.LabelEnableWebMonitor.TabIndex = 7
        Me.LabelEnableWebMonitor.Text = "Enable Web Monitor:"
        '
        'TabUpdates
        '
        Me.TabUpdates.BackColor = System.Drawing.Color.Black
        Me.TabUpdates.Controls.Add(Me.CheckUpdatesAuto)
        Me.TabUpdates.Controls.Add(Me.Label80)
        Me.TabUpdates.Controls.Add(Me.ButtonCheckForUpdate)
        Me.TabUpdates.Controls.Add(Me.Label60)
        Me.TabUpdates.Controls.Add(Me.TextVersionStatus)
        Me.TabUpdates.Controls.Add(Me.Label57)
        Me.TabUpdates.Controls.Add(Me.TextChangeLog)
        Me.TabUpdates.Controls.Add(Me.LabelVersionAvailable)
        Me.TabUpdates.Controls.Add(Me.Label65)
        Me.TabUpdates.Controls.Add(Me.LabelVersionLicensed)
        Me.TabUpdates.Controls.Add(Me.Label63)
        Me.TabUpdates.Controls.Add(Me.LabelVersionInstalled)
        Me.TabUpdates.Controls.Add(Me.Label61)
        Me.TabUpdates.Controls.Add(Me.LabelVersionCurrent)
        Me.TabUpdates.Controls.Add(Me.Label59)
        Me.TabUpdates.Controls.Add(Me.ButtonInstallUpdates)
        Me.TabUpdates.Location = New System.Drawing.Point(4, 22)
        Me.TabUpdates.Name = "TabUpdates"
        Me.TabUpdates.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUpdates.Size = New System.Drawing.Size(608, 284)
        Me.TabUpdates.TabIndex = 5
        Me.TabUpdates.Text = "Updates"
        '
        'CheckUpdatesAuto
        '
        Me.CheckUpdatesAuto.AutoSize = True
        Me.CheckUpdatesAuto.Location = New System.Drawing.Point(182, 235)
        Me.CheckUpdatesAuto.Name = "CheckUpdatesAuto"
        Me.CheckUpdatesAuto.Size = New System.Drawing.Size(15, 14)
        Me.CheckUpdatesAuto.TabIndex = 128
        Me.CheckUpdatesAuto.UseVisualStyleBackColor = True
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.ForeColor = System.Drawing.Color.Yellow
        Me.Label80.Location = New System.Drawing.Point(34, 235)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(145, 13)
        Me.Label80.TabIndex = 127
        Me.Label80.Text = "Automatically Install Updates:"
        '
        'ButtonCheckForUpdate
        '
        Me.ButtonCheckForUpdate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonCheckForUpdate.Location = New System.Drawing.Point(37, 173)
        Me.ButtonCheckForUpdate.Name = "ButtonCheckForUpdate"
        Me.ButtonCheckForUpdate.Size = New System.Drawing.Size(150, 21)
        Me.ButtonCheckForUpdate.TabIndex = 87
        Me.ButtonCheckForUpdate.Text = "Check For Update Now"
        Me.ButtonCheckForUpdate.UseVisualStyleBackColor = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.ForeColor = System.Drawing.Color.Yellow
        Me.Label60.Location = New System.Drawing.Point(54, 57)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(110, 13)
        Me.Label60.TabIndex = 86
        Me.Label60.Text = "Version Management:"
        '
        'TextVersionStatus
        '
        Me.TextVersionStatus.BackColor = System.Drawing.Color.Black
        Me.TextVersionStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextVersionStatus.ForeColor = System.Drawing.Color.White
        Me.TextVersionStatus.Location = New System.Drawing.Point(8, 154)
        Me.TextVersionStatus.Name = "TextVersionStatus"
        Me.TextVersionStatus.Size = New System.Drawing.Size(205, 13)
        Me.TextVersionStatus.TabIndex = 85
        Me.TextVersionStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Yellow
        Me.Label57.Location = New System.Drawing.Point(215, 3)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(68, 13)
        Me.Label57.TabIndex = 83
        Me.Label57.Text = "Change Log:"
        '
        'TextChangeLog
        '
        Me.TextChangeLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextChangeLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextChangeLog.ForeColor = System.Drawing.Color.White
        Me.TextChangeLog.Location = New System.Drawing.Point(217, 19)
        Me.TextChangeLog.Multiline = True
        Me.TextChangeLog.Name = "TextChangeLog"
        Me.TextChangeLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextChangeLog.Size = New System.Drawing.Size(388, 259)
        Me.TextChangeLog.TabIndex = 82
        '
        'LabelVersionAvailable
        '
        Me.LabelVersionAvailable.AutoSize = True
        Me.LabelVersionAvailable.ForeColor = System.Drawing.Color.White
        Me.LabelVersionAvailable.Location = New System.Drawing.Point(151, 132)
        Me.LabelVersionAvailable.Name = "LabelVersionAvailable"
        Me.LabelVersionAvailable.Size = New System.Drawing.Size(84, 13)
        Me.LabelVersionAvailable.TabIndex = 81
        Me.LabelVersionAvailable.Text = "Retrieving info..."
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.ForeColor = System.Drawing.Color.Yellow
        Me.Label65.Location = New System.Drawing.Point(34, 132)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(106, 13)
        Me.Label65.TabIndex = 80
        Me.Label65.Text = "Available for Update:"
        '
        'LabelVersionLicensed
        '
        Me.LabelVersionLicensed.AutoSize = True
        Me.LabelVersionLicensed.ForeColor = System.Drawing.Color.White
        Me.LabelVersionLicensed.Location = New System.Drawing.Point(151, 117)
        Me.LabelVersionLicensed.Name = "LabelVersionLicensed"
        Me.LabelVersionLicensed.Size = New System.Drawing.Size(84, 13)
        Me.LabelVersionLicensed.TabIndex = 79
        Me.LabelVersionLicensed.Text = "Retrieving info..."
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Yellow
        Me.Label63.Location = New System.Drawing.Point(34, 117)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(118, 13)
        Me.Label63.TabIndex = 78
        Me.Label63.Text = "Licensed up to Version:"
        '
        'LabelVersionInstalled
        '
        Me.LabelVersionInstalled.AutoSize = True
        Me.LabelVersionInstalled.ForeColor = System.Drawing.Color.White
        Me.LabelVersionInstalled.Location = New System.Drawing.Point(151, 101)
        Me.LabelVersionInstalled.Name = "LabelVersionInstalled"
        Me.LabelVersionInstalled.Size = New System.Drawing.Size(84, 13)
        Me.LabelVersionInstalled.TabIndex = 77
        Me.LabelVersionInstalled.Text = "Retrieving info..."
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.ForeColor = System.Drawing.Color.Yellow
        Me.Label61.Location = New System.Drawing.Point(34, 101)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(87, 13)
        Me.Label61.TabIndex = 76
        Me.Label61.Text = "Installed Version:"
        '
        'LabelVersionCurrent
        '
        Me.LabelVersionCurrent.AutoSize = True
        Me.LabelVersionCurrent.ForeColor = System.Drawing.Color.White
        Me.LabelVersionCurrent.Location = New System.Drawing.Point(151, 85)
        Me.LabelVersionCurrent.Name = "LabelVersionCurrent"
        Me.LabelVersionCurrent.Size = New System.Drawing.Size(84, 13)
        Me.LabelVersionCurrent.TabIndex = 75
        Me.LabelVersionCurrent.Text = "Retrieving info..."
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Yellow
        Me.Label59.Location = New System.Drawing.Point(34, 85)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(82, 13)
        Me.Label59.TabIndex = 74
        Me.Label59.Text = "Current Version:"
        '
        'ButtonInstallUpdates
        '
        Me.ButtonInstallUpdates.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonInstallUpdates.Location = New System.Drawing.Point(37, 200)
        Me.ButtonInstallUpdates.Name = "ButtonInstallUpdates"
        Me.ButtonInstallUpdates.Size = New System.Drawing.Size(150, 21)
        Me.ButtonInstallUpdates.TabIndex = 61
        Me.ButtonInstallUpdates.Text = "Install Update"
        Me.ButtonInstallUpdates.UseVisualStyleBackColor = False
        '
        'LicensePage
        '
        Me.LicensePage.BackColor = System.Drawing.Color.Black
        Me.LicensePage.Controls.Add(Me.PictureBox9)
        Me.LicensePage.Controls.Add(Me.ButtonPurchase)
        Me.LicensePage.Controls.Add(Me.Label55)
        Me.LicensePage.Controls.Add(Me.LabelLicenseTimeRemaining)
        Me.LicensePage.Controls.Add(Me.Label58)
        Me.LicensePage.Controls.Add(Me.LabelLicenceDateLimit)
        Me.LicensePage.Controls.Add(Me.LabelDL)
        Me.LicensePage.Controls.Add(Me.LabelCustomerCompany)
        Me.LicensePage.Controls.Add(Me.Label56)
        Me.LicensePage.Controls.Add(Me.LabelCustomerName)
        Me.LicensePage.Controls.Add(Me.Label54)
        Me.LicensePage.Controls.Add(Me.BtnUpdateLicense)
        Me.LicensePage.Location = New System.Drawing.Point(4, 22)
        Me.LicensePage.Name = "LicensePage"
        Me.LicensePage.Padding = New System.Windows.Forms.Padding(3)
        Me.LicensePage.Size = New System.Drawing.Size(608, 284)
        Me.LicensePage.TabIndex = 4
        Me.LicensePage.Text = "License"
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(155, 2)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(295, 67)
        Me.PictureBox9.TabIndex = 128
        Me.PictureBox9.TabStop = False
        '
        'ButtonPurchase
        '
        Me.ButtonPurchase.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonPurchase.Location = New System.Drawing.Point(313, 228)
        Me.ButtonPurchase.Name = "ButtonPurchase"
        Me.ButtonPurchase.Size = New System.Drawing.Size(168, 21)
        Me.ButtonPurchase.TabIndex = 84
        Me.ButtonPurchase.Text = "Purchase SymeVia Monitor"
        Me.ButtonPurchase.UseVisualStyleBackColor = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.ForeColor = System.Drawing.Color.Yellow
        Me.Label55.Location = New System.Drawing.Point(242, 100)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(102, 13)
        Me.Label55.TabIndex = 83
        Me.Label55.Text = "License Information:"
        '
        'LabelLicenseTimeRemaining
        '
        Me.LabelLicenseTimeRemaining.AutoSize = True
        Me.LabelLicenseTimeRemaining.ForeColor = System.Drawing.Color.White
        Me.LabelLicenseTimeRemaining.Location = New System.Drawing.Point(308, 189)
        Me.LabelLicenseTimeRemaining.Name = "LabelLicenseTimeRemaining"
        Me.LabelLicenseTimeRemaining.Size = New System.Drawing.Size(84, 13)
        Me.LabelLicenseTimeRemaining.TabIndex = 81
        Me.LabelLicenseTimeRemaining.Text = "Retrieving info..."
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Yellow
        Me.Label58.Location = New System.Drawing.Point(208, 189)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(99, 13)
        Me.Label58.TabIndex = 80
        Me.Label58.Text = "License Expires In: "
        '
        'LabelLicenceDateLimit
        '
        Me.LabelLicenceDateLimit.AutoSize = True
        Me.LabelLicenceDateLimit.ForeColor = System.Drawing.Color.White
        Me.LabelLicenceDateLimit.Location = New System.Drawing.Point(308, 172)
        Me.LabelLicenceDateLimit.Name = "LabelLicenceDateLimit"
        Me.LabelLicenceDateLimit.Size = New System.Drawing.Size(84, 13)
        Me.LabelLicenceDateLimit.TabIndex = 77
        Me.LabelLicenceDateLimit.Text = "Retrieving info..."
        '
        'LabelDL
        '
        Me.LabelDL.AutoSize = True
        Me.LabelDL.ForeColor = System.Drawing.Color.Yellow
        Me.LabelDL.Location = New System.Drawing.Point(208, 172)
        Me.LabelDL.Name = "LabelDL"
        Me.LabelDL.Size = New System.Drawing.Size(98, 13)
        Me.LabelDL.TabIndex = 76
        Me.LabelDL.Text = "Licence Valid Until:"
        '
        'LabelCustomerCompany
        '
        Me.LabelCustomerCompany.AutoSize = True
        Me.LabelCustomerCompany.ForeColor = System.Drawing.Color.White
        Me.LabelCustomerCompany.Location = New System.Drawing.Point(308, 154)
        Me.LabelCustomerCompany.Name = "LabelCustomerCompany"
        Me.LabelCustomerCompany.Size = New System.Drawing.Size(84, 13)
        Me.LabelCustomerCompany.TabIndex = 75
        Me.LabelCustomerCompany.Text = "Retrieving info..."
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.ForeColor = System.Drawing.Color.Yellow
        Me.Label56.Location = New System.Drawing.Point(208, 154)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(85, 13)
        Me.Label56.TabIndex = 74
        Me.Label56.Text = "Company Name:"
        '
        'LabelCustomerName
        '
        Me.LabelCustomerName.AutoSize = True
        Me.LabelCustomerName.ForeColor = System.Drawing.Color.White
        Me.LabelCustomerName.Location = New System.Drawing.Point(308, 136)
        Me.LabelCustomerName.Name = "LabelCustomerName"
        Me.LabelCustomerName.Size = New System.Drawing.Size(84, 13)
        Me.LabelCustomerName.TabIndex = 73
        Me.LabelCustomerName.Text = "Retrieving info..."
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.ForeColor = System.Drawing.Color.Yellow
        Me.Label54.Location = New System.Drawing.Point(208, 136)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(85, 13)
        Me.Label54.TabIndex = 72
        Me.Label54.Text = "Customer Name:"
        '
        'BtnUpdateLicense
        '
        Me.BtnUpdateLicense.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BtnUpdateLicense.Location = New System.Drawing.Point(131, 228)
        Me.BtnUpdateLicense.Name = "BtnUpdateLicense"
        Me.BtnUpdateLicense.Size = New System.Drawing.Size(168, 21)
        Me.BtnUpdateLicense.TabIndex = 71
        Me.BtnUpdateLicense.Text = "Update License"
        Me.BtnUpdateLicense.UseVisualStyleBackColor = False
        '
        'LicenseTimer
        '
        Me.LicenseTimer.Enabled = True
        Me.LicenseTimer.Interval = 1000
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(608, 327)
        Me.Controls.Add(Me.EditAlertRowColors)
        Me.Controls.Add(Me.HTMLExportSettings)
        Me.Controls.Add(Me.ButtonImportSettings)
        Me.Controls.Add(Me.ButtonExportSettings)
        Me.Controls.Add(Me.ViewLog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Options"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PingIntervalBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HTMLExportSettings.ResumeLayout(False)
        Me.MainOptions.ResumeLayout(False)
        Me.MainOptions.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGraphOptions.ResumeLayout(False)
        Me.TabGraphOptions.PerformLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EmailServers.ResumeLayout(False)
        CType(Me.DGEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EmailTemplates.ResumeLayout(False)
        Me.EmailTemplates.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabWebMonitor.ResumeLayout(False)
        Me.TabWebMonitor.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabUpdates.ResumeLayout(False)
        Me.TabUpdates.PerformLayout()
        Me.LicensePage.ResumeLayout(False)
        Me.LicensePage.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
