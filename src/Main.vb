Imports System.Data
Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.IO.Compression
Imports System.IO.Ports
Imports System.ServiceProcess
Imports System.Xml
Imports System.Math
Imports System.Net.Mail
Imports System.Text.RegularExpressions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " windows designer variables"
    ''' <summary>
    ''' The container that InitializeComponent creates and Dispose releases; the timer is registered
    ''' with it, so disposing it also disposes the timer.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PingTimer As System.Windows.Forms.Timer
    Friend WithEvents ButtonOptions As System.Windows.Forms.Button
    ''' <summary>
    ''' DG is set up in InitializeComponent as read-only and single-select, with no row headers, no
    ''' column headers, and no adding, deleting or resizing of rows and columns by the user.
    ''' </summary>
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonRemove As System.Windows.Forms.Button
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents GraphPanel As SymeVia.MyPanel
    Friend WithEvents ServiceController1 As System.ServiceProcess.ServiceController
    ''' <summary>
    ''' LLA is created with the form, and the update check in CheckUpdateSub calls its
    ''' CheckForUpdate.
    ''' </summary>
    Dim LLA As New ZenbenexActivation
    Public LLProductVersion As String = "4.8.0" 'note: these should match the ones in ZenbenexCheckUpdate
    ''' <summary>
    ''' CheckForUpdate receives this as its first argument, ahead of LLProductVersion and
    ''' LicenseVersionLimit.
    ''' </summary>
    Public LLProductNumber As String = "0001"
    Public LLProductBeta As String = " Beta"
    ''' <summary>
    ''' This is built when the form is constructed from the field above, giving "SymeVia
    ''' Monitor 4.8.0". Later changes to LLProductVersion do not reach it.
    ''' </summary>
    Dim FormName As String = "SymeVia Monitor " & LLProductVersion
    ''' <summary>
    ''' WebFormName keeps the construction-time title, so suffixes added to FormName later are not
    ''' carried over.
    ''' </summary>
    Dim WebFormName As String = FormName
    Public UpdateCheckInterval As Integer = 86400
    ''' <summary>
    ''' Now is read once, when the form object is built, so this and UpdateIPLast start at
    ''' construction time rather than at Load.
    ''' </summary>
    Public UpdateCheckLast As DateTime = Now
    Public UpdateIPLast As DateTime = Now
    ''' <summary>
    ''' VB array bounds are inclusive, so each of these three arrays holds 1001 entries, indexed 0
    ''' to 1000.
    ''' </summary>
    Public MachineListRoundTrip(1000) As Integer
    Public MachineListAddress(1000) As String
    ''' <summary>
    ''' With no type given, this is an array of Object.
    ''' </summary>
    Public MachineListIP(1000)
    ''' <summary>
    ''' Holds 16 entries, indexed 0 to 15.
    ''' </summary>
    Public SendMailInfo(15) As String
    ''' <summary>
    ''' CheckUpdate assigns the new thread here before calling Start, so the field holds the thread
    ''' even when Start throws.
    ''' </summary>
    Public oOutputThread As Thread
    Public webmonitorExporterThread As Thread
    Public PingTable As DataTable = New DataTable("PingTable")
    Public PingTableRow As DataRow
    ''' <summary>
    ''' Each DataColumn built from a name alone has the default String data type, so the ping
    ''' statistics in these columns hold text unless a type is set elsewhere.
    ''' </summary>
    Public NameCol As DataColumn = New DataColumn("Name")
    Public AddressCol As DataColumn = New DataColumn("Address")
    Public IPCol As DataColumn = New DataColumn("IP")
    Public CurrCol As DataColumn = New DataColumn("Curr")
    Public AvgCol As DataColumn = New DataColumn("Avg")
    Public MinCol As DataColumn = New DataColumn("Min")
    Public MaxCol As DataColumn = New DataColumn("Max")
    Public SentCol As DataColumn = New DataColumn("Sent")
    Public ReplyCol As DataColumn = New DataColumn("Reply")
    Public LostCol As DataColumn = New DataColumn("Lost")
    Public RoundTripCol As DataColumn = New DataColumn("RoundTrip")
    Public OfflineSinceCol As DataColumn = New DataColumn("OfflineSince")
    Public DeviationExcludeCol As DataColumn = New DataColumn("DeviationExclude") 'not used, kept for backwards compatibility

    ''' <summary>
    ''' AvgTable and its columns are private to the form, unlike the public ping, alert, email and
    ''' color tables.
    ''' </summary>
    Dim AvgTable As DataTable = New DataTable("AvgTable")
    Dim AvgTableRow As DataRow
    Dim AvgNameCol As DataColumn = New DataColumn("Name")
    Dim AvgCurrCol As DataColumn = New DataColumn("Curr")
    Dim AvgDateCol As DataColumn = New DataColumn("Date")
    Dim AvgSampleResolutionCol As DataColumn = New DataColumn("SampleResolution")
    Dim AvgAvgCol As DataColumn = New DataColumn("Avg")
    Dim AvgDeviationCol As DataColumn = New DataColumn("AvgDeviation")

    ''' <summary>
    ''' TableName is "AvgTable", the same name as AvgTable. Two tables with one name cannot be added
    ''' to the same DataSet.
    ''' </summary>
    Public ColorTable As DataTable = New DataTable("AvgTable")
    Public ColorTableRow As DataRow
    Public ColorNameCol As DataColumn = New DataColumn("Name")
    Public ColorRedCol As DataColumn = New DataColumn("Red")
    Public ColorGreenCol As DataColumn = New DataColumn("Green")
    Public ColorBlueCol As DataColumn = New DataColumn("Blue")
    Public ColorSampleCol As DataColumn = New DataColumn("Sample")

    ''' <summary>
    ''' A Double that starts at 0.
    ''' </summary>
    Public AvgSamplesMax As Double = 0
    Dim PingInterval As Integer
    Dim OfflineAlertSound As Boolean
    Dim OnlineAlertSound As Boolean
    Dim OfflineAlertEmail As Boolean
    Dim OnlineAlertEmail As Boolean
    Dim LatencyAlertSound As Boolean
    Dim LatencyAlertOKSound As Boolean
    Dim LatencyAlertEmail As Boolean
    Dim LatencyAlertOKEmail As Boolean
    Dim LossAlertSound As Boolean
    Dim LossAlertOKSound As Boolean
    Dim LossAlertEmail As Boolean
    Dim LossAlertOKEmail As Boolean
    Dim ShowGraph As Boolean
    Dim OfflineAlertEmailSubject As String
    Dim OfflineAlertEmailBody As String
    Dim OnlineAlertEmailSubject As String
    Dim OnlineAlertEmailBody As String
    Dim LatencyAlertEmailSubject As String
    Dim LatencyAlertEmailBody As String
    Dim LatencyAlertEmailResetSubject As String
    Dim LatencyAlertEmailResetBody As String
    Dim LossAlertEmailSubject As String
    Dim LossAlertEmailBody As String
    Dim LossAlertEmailResetSubject As String
    Dim LossAlertEmailResetBody As String
    Public AddFormEdit As String 'Declared in all forms, used to setup graph only
    Dim MinWindowWidth As Integer = 180
    Dim WindowWidth As Integer
    Public Devmode As Boolean = False
    Dim PrimaryHeartbeat As Boolean = True
    Dim SecondaryHeartbeat As Boolean = True
    Public TotalPings As Long = 0
    Public TotalUptime As DateTime = Now
    ''' <summary>
    ''' When True, CheckUpdateSub appends " - Deviation Mode" to FormName before it checks the
    ''' update status.
    ''' </summary>
    Dim deviationMode As Boolean = False
    ''' <summary>
    ''' With no type given, this is an Object holding a Boolean.
    ''' </summary>
    Dim HeartbeatDownLogged = False

    Public AlertTable As DataTable = New DataTable("AlertTable")
    Public AlertTableRow As DataRow
    Public AlertNameCol As DataColumn = New DataColumn("Name")
    Public AlertTypeCol As DataColumn = New DataColumn("Type")
    Public AlertActionCol As DataColumn = New DataColumn("Action")
    Public AlertThresholdCol As DataColumn = New DataColumn("Threshold")
    Public AlertResetThresholdCol As DataColumn = New DataColumn("ResetThreshold")
    Public AlertLimitCol As DataColumn = New DataColumn("Limit")
    Public AlertEmailNameCol As DataColumn = New DataColumn("EmailName")
    Public AlertOverThresholdSinceCol As DataColumn = New DataColumn("OverThresholdSince")
    Public AlertTrippedCol As DataColumn = New DataColumn("Tripped")
    Public AlertIDCol As DataColumn = New DataColumn("ID")
    Public AlertThresholdIntCol As DataColumn = New DataColumn("ThresholdInt")

    Public EmailTable As DataTable = New DataTable("EmailTable")
    Public EmailTableRow As DataRow
    Public EmailNameCol As DataColumn = New DataColumn("EmailName")
    Public EmailFromCol As DataColumn = New DataColumn("EmailFrom")
    Public EmailToCol As DataColumn = New DataColumn("EmailTo")
    Public EmailServerCol As DataColumn = New DataColumn("EmailServer")
    Public EmailSMTPPortCol As DataColumn = New DataColumn("EmailSMTPPort")
    Public EmailUserNameCol As DataColumn = New DataColumn("EmailUserName")
    Public EmailPasswordCol As DataColumn = New DataColumn("EmailPassword")

    ''' <summary>
    ''' Used as the line separator in the Devmode diagnostic message built in CheckUpdateSub.
    ''' </summary>
    Public cr As String = System.Environment.NewLine 'windows: vbcrlf unix: vblf=vbcr
    Public WebMonitorLastExported As DateTime
    Public WebMonitorInterval As Integer = 600
    Public WebMonitorPageInterval As Integer = 600
    Public WebMonitor As Boolean = False
    Public WebMonitorFileName As String = ""
    Public WebMonitorInternalFilePath As String = ""
    Public WebMonitorOutputStr As String = ""
    Public GraphPanelBMP As Bitmap
    Public WebMonitorBMP As Bitmap
    Public MinimizeToTray As Boolean
    Public BalloonAlerts As Boolean
    ''' <summary>
    ''' Starts False. Main_Load exits at once while it is True, which keeps the load steps from
    ''' running twice.
    ''' </summary>
    Dim initDone As Boolean = False
    Private WithEvents trayIcon As System.Windows.Forms.NotifyIcon
    Private WithEvents ctxtMenu As System.Windows.Forms.ContextMenu
    Private WithEvents menuItemExit As System.Windows.Forms.MenuItem
    Private WithEvents menuItemShow As System.Windows.Forms.MenuItem
    Private WithEvents menuItemShowSeperator As System.Windows.Forms.MenuItem
    Dim defaultGraph As String = ""
    Dim WebMonitorGraph As Boolean = False
    Dim WebMonitorGraphHeight As Integer = 100
    Dim GraphPanelWidth As Integer = 0
    Dim startMinimized As Boolean = False
    Dim startAsService As Boolean = False
    Public LicenseValid As Boolean = True
    Public LicenseCustomerName As String = ""
    Public LicenseCompanyName As String = ""
    Public LicenseDateLimit As Date
    ''' <summary>
    ''' Passed as the third argument to CheckForUpdate and shown as the version limit in the Devmode
    ''' message.
    ''' </summary>
    Public LicenseVersionLimit As String
    Dim LicenseLastChecked As DateTime

    ''' <summary>
    ''' TableName is "PingTable", the same name as PingTable.
    ''' </summary>
    Public VersionTable As DataTable = New DataTable("PingTable")
    Public VersionTableRow As DataRow
    Public VersionCol As DataColumn = New DataColumn("Version")
    Public ChangesCol As DataColumn = New DataColumn("Changes")
    Public VersionCurrent As String
    Public VersionAvailable As String
    Public VersionChanges As String
    Dim VersionLastChecked As DateTime = Now
    ''' <summary>
    ''' AppDomain.BaseDirectory is the folder of the running program, so machines.xml is looked up
    ''' beside the executable; Main_Load passes this path to UpgradeXML.
    ''' </summary>
    Public machinesXMLPath As String = AppDomain.CurrentDomain.BaseDirectory & "machines.xml"
    Dim GraphType As String
    Dim GraphLineThickness As Integer
    Dim GraphLatencyLimits As Boolean
    Dim GraphMachineAverage As Boolean
    Dim GraphMachineMovingAverage As Boolean
    Dim GraphDeviationAverage As Boolean
    Dim GraphDeviationMovingAverage As Boolean
    ''' <summary>
    ''' Holds 21 flags, indexed 0 to 20.
    ''' </summary>
    Dim WebMonitorColumns(20) As Boolean
    Dim WebMonitorWidth As Integer
    Dim WebMonitorColumnCount As Integer
    ''' <summary>
    ''' When True and the status is "available", CheckUpdateSub calls UpdateInstall on the worker
    ''' thread.
    ''' </summary>
    Public updateAuto As Boolean
    ''' <summary>
    ''' In this code it is only ever set to True, by CheckUpdateSub; nothing here clears it.
    ''' </summary>
    Public updateAvailable As Boolean

#End Region

    ''' <summary>
    ''' VB runs the field initializers before this body, so FormName, the tables and their columns
    ''' already exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' The check covers a Dispose that runs before InitializeComponent has set components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.PingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonOptions = New System.Windows.Forms.Button
        Me.DG = New System.Windows.Forms.DataGridView
        Me.ButtonAdd = New System.Windows.Forms.Button
        Me.ButtonRemove = New System.Windows.Forms.Button
        Me.ButtonEdit = New System.Windows.Forms.Button
        Me.ServiceController1 = New System.ServiceProcess.ServiceController
        Me.GraphPanel = New SymeVia.MyPanel
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonOptions
        '
        Me.ButtonOptions.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonOptions.Location = New System.Drawing.Point(2, 274)
        Me.ButtonOptions.Name = "ButtonOptions"
        Me.ButtonOptions.Size = New System.Drawing.Size(115, 20)
        Me.ButtonOptions.TabIndex = 2
        Me.ButtonOptions.Text = "Options"
        Me.ButtonOptions.UseVisualStyleBackColor = False
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.BackgroundColor = System.Drawing.Color.DimGray
        Me.DG.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DG.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DG.ColumnHeadersHeight = 15
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DG.ColumnHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG.DefaultCellStyle = DataGridViewCellStyle3
        Me.DG.GridColor = System.Drawing.Color.Gray
        Me.DG.Location = New System.Drawing.Point(0, 0)
        Me.DG.MultiSelect = False
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.RowHeadersVisible = False
        Me.DG.Size = New System.Drawing.Size(476, 128)
        Me.DG.TabIndex = 22
        Me.DG.TabStop = False
        '
        'ButtonAdd
        '
        Me.ButtonAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonAdd.Location = New System.Drawing.Point(123, 274)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(115, 20)
        Me.ButtonAdd.TabIndex = 23
        Me.ButtonAdd.Text = "Add"
        Me.ButtonAdd.UseVisualStyleBackColor = False
        '
        'ButtonRemove
        '
        Me.ButtonRemove.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonRemove.Location = New System.Drawing.Point(365, 274)
        Me.ButtonRemove.Name = "ButtonRemove"
        Me.ButtonRemove.Size = New System.Drawing.Size(115, 20)
        Me.ButtonRemove.TabIndex = 24
        Me.ButtonRemove.Text = "Remove"
        Me.ButtonRemove.UseVisualStyleBackColor = False
        '
        'ButtonEdit
        '
        Me.ButtonEdit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonEdit.Location = New System.Drawing.Point(244, 274)
        Me.ButtonEdit.Name = "ButtonEdit"
        Me.ButtonEdit.Size = New System.Drawing.Size(115, 20)
        Me.ButtonEdit.TabIndex = 25
        Me.ButtonEdit.Text = "Edit"
        Me.ButtonEdit.UseVisualStyleBackColor = False
        '
        'GraphPanel
        '
        Me.GraphPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.GraphPanel.Location = New System.Drawing.Point(12, 152)
        Me.GraphPanel.Name = "GraphPanel"
        Me.GraphPanel.Size = New System.Drawing.Size(200, 100)
        Me.GraphPanel.TabIndex = 27
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(499, 297)
        Me.Controls.Add(Me.GraphPanel)
        Me.Controls.Add(Me.ButtonEdit)
        Me.Controls.Add(Me.ButtonRemove)
        Me.Controls.Add(Me.ButtonAdd)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.ButtonOptions)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.Text = "SymeVia Monitor"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Load is the first point where the window handle and controls exist, so the setup steps run
    ''' here rather than in the constructor.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Mono raises Load again each time it recreates the window, as a ShowInTaskbar change
        ' does; the program loads once.
        If initDone Then Exit Sub
        ' UpgradeXML runs on the machines file before init, and CheckUpdate comes after
        ' CheckLicense, so its worker thread starts only once the other load steps have returned.
        UpgradeXML(machinesXMLPath)
        ' init runs after UpgradeXML, so it sees the machines file in its upgraded form.
        init()
        UseDoubleBuffer()
        ' Turning on form double buffering draws each frame off-screen first, which reduces
        ' flicker when the grid and graph repaint.
        Me.DoubleBuffered = True
        UpdateIPs()
        CheckLicense()
        CheckUpdate()

    End Sub
    ''' <summary>
    ''' Starts the update check on its own thread so that loading the form does not wait on it. Each
    ''' call replaces the thread held in oOutputThread.
    ''' </summary>
    Public Sub CheckUpdate()
        ' AddressOf Me.CheckUpdateSub gives a parameterless ThreadStart, so the worker reads its
        ' inputs from the form's fields instead of taking arguments.
        oOutputThread = New Thread(AddressOf Me.CheckUpdateSub)
        Try
            With oOutputThread
                ' The name is built from the current time, formatted by the current culture,
                ' followed by the method name. Threads started at different times therefore get
                ' different names in a debugger.
                .Name = Now.ToString & "CheckUpdateSub"
                ' The check runs at a lower priority than the UI thread, so it yields to painting
                ' and input.
                .Priority = ThreadPriority.BelowNormal
                ' A background thread does not keep the process running after the form closes.
                .IsBackground = True
                ' Start can throw, for example when the thread cannot be created. The Catch below
                ' handles it, and the form goes on loading without a check.
                .Start()
            End With
        Catch exp As Exception
            ' A failure to start the thread is shown only in Devmode; otherwise the check is
            ' skipped silently.
            If Devmode Then MessageBox.Show(exp.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread started by CheckUpdate. The slots read from the result are 1
    ''' status, 4 update version available, 5 most current version and 6 changes.
    ''' </summary>
    Public Sub CheckUpdateSub()

        ' The 21 slots allocated here are replaced by the returned array. Only indices 1 to 6 are
        ' read, so the result needs at least 7 elements.
        Dim versionCheck(20) As String
        ' The array returned by CheckForUpdate replaces the 21 slots declared above, so its length
        ' is whatever that call returns.
        versionCheck = LLA.CheckForUpdate(LLProductNumber, LLProductVersion, LicenseVersionLimit)
        ' MessageBox.Show here runs on the worker thread and blocks it until the user dismisses
        ' the box, so in Devmode nothing below runs until then.
        If Devmode = True Then MessageBox.Show("1 status:" & versionCheck(1) & cr & "2 subroutine:" & versionCheck(2) & cr & "3 error exception:" & versionCheck(3) & cr & "4 update version avail:" & versionCheck(4) & cr & "5 most current version:" & versionCheck(5) & cr & "current version:" & LLProductVersion & cr & "version limit:" & LicenseVersionLimit & cr & "6 changes:" & versionCheck(6))
        ' Slot 5 goes to VersionCurrent and slot 4 to VersionAvailable; the slots are read in a
        ' different order than the field names suggest.
        VersionCurrent = versionCheck(5)
        VersionAvailable = versionCheck(4)
        VersionChanges = versionCheck(6)
        ' Suffixes are appended to FormName in a fixed order: deviation mode first, then the
        ' update notice.
        If deviationMode Then FormName &= " - Deviation Mode"
        ' Only the exact status "available" marks an update. UpdateInstall runs only when
        ' updateAuto is also set.
        If versionCheck(1) = "available" Then
            ' The flag is set before the title changes and before any install, so UpdateInstall
            ' can already see it as True.
            updateAvailable = True
            ' With deviation mode on, the title ends in " - Deviation Mode - UPDATE AVAILABLE".
            ' FormName is never reset here, so each further run of CheckUpdateSub appends the
            ' suffixes again.
            FormName &= " - UPDATE AVAILABLE"
            If updateAuto Then
                ' UpdateInstall runs on this worker thread before the BeginInvoke below is queued,
                ' so the options fields update only after it returns.
                UpdateInstall()
            End If
        End If
        ' On the window's own thread: there Options is the form the user has, and Mono's forms
        ' may not be built on this one.
        Me.BeginInvoke(New MethodInvoker(AddressOf UpdateOptionsUpdateFields))

    End Sub

End Class
