' Starts the monitor: installs a pending updater file, gives the ping, average, colour, alert,
' email and version tables their columns, builds the tray icon and selects the default graph row.
' Reads the license result into shared fields that turn the ping timer on or off and fill the
' license and update panels of the Options dialog. Fills missing host IPs on a background thread,
' which posts each result back to the window's thread. Can hand control to an external updater and
' end the process at once, and keeps dialogs on their screen. A developer-mode flag enables extra
' message boxes and a text error log.
Option Strict Off

Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.IO
Imports System.IO.Ports
Imports System.Math
Imports System.ServiceProcess
Imports System.Net.NetworkInformation
Imports System.Threading

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Update Install"
    Public Sub UpdateInstall()
        Try
            Dim UpdateProcess As New System.Diagnostics.Process()
            OutputErr("Installing update from version " & LLProductVersion & " to " & VersionAvailable)
            ' The updater is found in the program's base directory, the same path init uses to
            ' swap in a newer updater at startup.
            UpdateProcess.StartInfo.FileName = AppDomain.CurrentDomain.BaseDirectory & "SymeVia Monitor Update.exe"
            ' The updater gets two arguments: the version to install, then the word "program".
            UpdateProcess.StartInfo.Arguments = VersionAvailable & " program"
            UpdateProcess.StartInfo.UseShellExecute = False
            UpdateProcess.StartInfo.CreateNoWindow = True
            UpdateProcess.StartInfo.RedirectStandardInput = False
            UpdateProcess.StartInfo.RedirectStandardOutput = False
            UpdateProcess.Start()
            ' The process is killed right after the updater starts, so no closing handlers or code
            ' after this line run.
            System.Diagnostics.Process.GetCurrentProcess().Kill()
        Catch
            ' A failure to start the updater is told to the user, and the program keeps running.
            MessageBox.Show(Err.GetException.Message)
        End Try

    End Sub
#End Region

#Region "License"
    Public Sub CheckLicense()
        Dim License(20) As String

        ' Index 1 of the returned array is the status that picks a branch below; indexes 2 to 5
        ' feed the license fields and the Options labels.
        License = LLA.checkLicense(LLProductNumber, LLProductVersion)
        If Devmode = True Then
            MessageBox.Show("Serial: " & License(0) & cr & _
                            "Status: " & License(1) & cr & _
                            "Name: " & License(2) & cr & _
                            "Company: " & License(3) & cr & _
                            "DateLimit: " & License(4) & cr & _
                            "VersionLimit: " & License(5) & cr & _
                            "LastVerified: " & License(6) & cr & _
                            "Function: " & License(7) & cr & _
                            "License Last checked: " & License(9))

        End If

        LicenseCustomerName = License(2)
        LicenseCompanyName = License(3)
        ' A limit whose Year is 1 is shown later as an unlimited license.
        LicenseDateLimit = LLA.StringToDateTime(License(4))
        LicenseVersionLimit = License(5)

        ' LicenseValid is set only by "valid" and "invalid"; every other status leaves its earlier
        ' value, which UpdateOptionsLicenseFields then displays.
        Select Case License(1)
            Case "valid"
                LicenseValid = True
                ' Only a valid license starts the ping timer; each other handled status stops it.
                PingTimer.Start()
            Case "localcorrupt"
                PingTimer.Stop()
                MessageBox.Show("License is corrupt. Please update your license.")
                ' ShowDialog throws if the form is already visible, so the license page is only
                ' opened when Options is not on screen.
                If Options.Visible = False Then
                    Options.HTMLExportSettings.SelectedTab = Options.LicensePage
                    Options.ShowDialog()
                End If
            Case "writelocalerror:"
                PingTimer.Stop()
                MessageBox.Show("Error creating license. Contact Zenbenex Computer Services for support.")
            Case "dateexpired"
                PingTimer.Stop()
                MessageBox.Show("License expired on " & License(4) & ". Please update your license.")
                If Options.Visible = False Then
                    Options.HTMLExportSettings.SelectedTab = Options.LicensePage
                    Options.ShowDialog()
                End If
            Case "versionexpired"
                PingTimer.Stop()
                MessageBox.Show("Your license is not valid for this version. " & cr & _
                "Your license: " & License(5) & cr & _
                "This version: " & LLProductVersion & cr & _
                "Please update your license.")

                ' CheckUpdate runs before the dialog opens, so the update information is fetched
                ' before the user sees the license page.
                CheckUpdate()
                If Options.Visible = False Then
                    Options.HTMLExportSettings.SelectedTab = Options.LicensePage
                    Options.ShowDialog()
                End If
            Case "invalid"
                LicenseValid = False
                PingTimer.Stop()
                MessageBox.Show("Your license has been revoked. Please contact Zenbenex Computer Services Inc. for more information.")
                If Options.Visible = False Then
                    Options.HTMLExportSettings.SelectedTab = Options.LicensePage
                    Options.ShowDialog()
                End If

            Case "localcorrupt"
                PingTimer.Stop()
                MessageBox.Show("Your license is corrupt. Please contact Zenbenex Computer Services Inc. for more information.")
                If Options.Visible = False Then
                    Options.HTMLExportSettings.SelectedTab = Options.LicensePage
                    Options.ShowDialog()
                End If
            Case Else
                If Devmode = True Then
                    MessageBox.Show("CheckLicense unhandled License(1) case.")
                End If
        End Select
        ' The labels are refreshed after every status, handled or not.
        UpdateOptionsLicenseFields()
    End Sub

    Public Sub UpdateOptionsLicenseFields()

        Options.LabelCustomerName.Text = LicenseCustomerName
        Options.LabelCustomerCompany.Text = LicenseCompanyName

        If LicenseValid = True Then
            ' Year 1 is DateTime's minimum value, which this code reads as no date limit.
            If LicenseDateLimit.Year = 1 Then
                Options.LabelLicenceDateLimit.ForeColor = Color.Fuchsia
                Options.LabelLicenceDateLimit.Text = "Unlimited"
                Options.LabelLicenseTimeRemaining.ForeColor = Color.Fuchsia
                Options.LabelLicenseTimeRemaining.Text = "Never Expires"
            Else
                ' The parts are not zero-padded: month 3 and day 7 end the text with ".3.7".
                Options.LabelLicenceDateLimit.Text = (LicenseDateLimit.Year.ToString & "." & LicenseDateLimit.Month.ToString & "." & LicenseDateLimit.Day.ToString)
                Dim ts As TimeSpan

                ' A negative span means the limit has passed; the date text set above stays, but
                ' turns red.
                ts = LicenseDateLimit - Now
                If ts.TotalSeconds < 0 Then
                    Options.LabelLicenceDateLimit.ForeColor = Color.Red
                    Options.LabelLicenseTimeRemaining.ForeColor = Color.Red
                    Options.LabelLicenseTimeRemaining.Text = "Expired - Upgrade your license"
                Else
                    Options.LabelLicenceDateLimit.ForeColor = Color.White
                    ' Under 14 days left turns the date orange: with 10 days left, TotalDays is
                    ' 10, which is below 14.
                    If ts.TotalDays < 14 Then
                        Options.LabelLicenceDateLimit.ForeColor = Color.Orange
                    End If
                    Options.LabelLicenseTimeRemaining.ForeColor = Color.White
                    ' Str puts a leading space before non-negative numbers and only the days are
                    ' trimmed, so 3 days 4 h 5 min 6 s reads "3 days  4 hrs  5 min  6sec".
                    Options.LabelLicenseTimeRemaining.Text = LTrim(Str(ts.Days)) & " days " & Str(ts.Hours) & " hrs " & Str(ts.Minutes) & " min " & Str(ts.Seconds) & "sec"
                End If
            End If
        Else
            ' LicenseValid is False here whether the license was revoked or was never marked
            ' valid.
            Options.LabelLicenceDateLimit.ForeColor = Color.Red
            Options.LabelLicenceDateLimit.Text = "LICENSE REVOKED"
            Options.LabelLicenseTimeRemaining.ForeColor = Color.Red
            Options.LabelLicenseTimeRemaining.Text = "LICENSE REVOKED - Contact Support"
        End If
    End Sub
    Public Sub UpdateOptionsUpdateFields()
        ' Updates the update panel on the options dialog with data from the license/VersionTable

        If IsDBNull(VersionCurrent) Or IsDBNull(VersionAvailable) Or IsDBNull(LicenseVersionLimit) Then
            ' If any of the three values is missing, the panel is left exactly as it was.
            Exit Sub
        End If

        If VersionCurrent Is Nothing Or VersionAvailable Is Nothing Or LicenseVersionLimit Is Nothing Then
            Exit Sub
        End If

        Options.TextChangeLog.Text = VersionChanges

        Options.LabelVersionInstalled.Text = LLProductVersion
        ' A version limit of "0" means the license covers every version.
        If LicenseVersionLimit = "0" Then
            Options.LabelVersionLicensed.ForeColor = Color.Fuchsia
            Options.LabelVersionLicensed.Text = "Unlimited"
        Else
            Options.LabelVersionLicensed.ForeColor = Color.White
            Options.LabelVersionLicensed.Text = LicenseVersionLimit
        End If

        Options.LabelVersionCurrent.Text = VersionCurrent
        Options.LabelVersionAvailable.Text = VersionAvailable
        ' The install button starts disabled and is enabled only in the last branch, where the
        ' available version differs from the installed one.
        Options.ButtonInstallUpdates.Enabled = False

        ' A True from CheckVersionLimit on the license limit and installed version, with a real
        ' limit set, shows the installed version as not licensed.
        If LLA.CheckVersionLimit(LicenseVersionLimit, LLProductVersion) = True And LicenseVersionLimit <> "0" Then
            Options.TextVersionStatus.Text = "Status: Not Licensed for " & LLProductVersion
            Options.TextVersionStatus.ForeColor = Color.Red
            Options.LabelVersionLicensed.ForeColor = Color.Red
            Options.LabelVersionAvailable.ForeColor = Color.Orange
        ElseIf VersionAvailable = LLProductVersion Then
            'Current Version is the latest available version
            Options.TextVersionStatus.Text = "Status: Up to date"
            Options.TextVersionStatus.ForeColor = Color.LightGreen
            Options.LabelVersionAvailable.ForeColor = Color.White
        Else
            Options.ButtonInstallUpdates.Enabled = True

            ' When the available version differs from the installed one, it is checked against
            ' VersionCurrent to tell a license upgrade apart from an ordinary update.
            If LLA.CheckVersionLimit(VersionAvailable, VersionCurrent) = True And VersionAvailable <> VersionCurrent Then
                Options.TextVersionStatus.Text = "Status: Upgrade License for " & VersionCurrent
                Options.TextVersionStatus.ForeColor = Color.Orange
                Options.LabelVersionAvailable.ForeColor = Color.Orange
            Else
                Options.LabelVersionAvailable.ForeColor = Color.Orange
                Options.TextVersionStatus.Text = "Status: Update Available!"
                Options.TextVersionStatus.ForeColor = Color.Yellow
                Options.LabelVersionAvailable.ForeColor = Color.Yellow
            End If
        End If
    End Sub

#End Region

#Region "Update IPs"

    Public Sub UpdateIPs()
        ' The field is replaced on every call; an earlier lookup thread keeps running without a
        ' reference.
        oOutputThread = New System.Threading.Thread(AddressOf UpdateIPsSub)
        Try
            With oOutputThread
                .Name = Now.ToString & "UpdateIPsSub"
                .Priority = System.Threading.ThreadPriority.BelowNormal
                ' As a background thread it does not keep the process alive when the window
                ' closes.
                .IsBackground = True
                .Start()
            End With
        Catch ex As Exception
            ' this will happen if there is an abort. only show an abort error when in developer mode please
            If Devmode = True Then
                MessageBox.Show(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread from UpdateIPs, beside the tick that started it, and hands each IP
    ''' to SetIP. It keeps its own PingTableRow: the tick's loop uses the shared field meanwhile.
    ''' </summary>
    Public Sub UpdateIPsSub()
        Dim i As Integer
        Dim PingTableRow As DataRow
        ' Row 0 is skipped, as in init's default-row loop.
        For i = 1 To PingTable.Rows.Count - 1
            PingTableRow = PingTable.Rows(i)
            ' A null IP is tested first, so the string comparison below only sees a value that is
            ' present.
            If PingTableRow("IP") Is System.DBNull.Value Then
                ' A lookup is done only for rows whose IP is null or empty; rows that already have
                ' an IP are left as they are.
                SetIP(PingTableRow, GetIPfromHostname(PingTableRow("Address")))
            Else
                If PingTableRow("IP") = "" Then
                    SetIP(PingTableRow, GetIPfromHostname(PingTableRow("Address")))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' PingTable is the grid's data, and Mono's grid may not be changed from another thread: the
    ''' IP is written on the window's own thread.
    ''' </summary>
    Private Sub SetIP(ByVal Row As DataRow, ByVal IP As String)
        ' BeginInvoke returns at once, so the worker does not wait for the window; it needs the
        ' window's handle to exist.
        Me.BeginInvoke(New MethodInvoker(Sub() Row("IP") = IP))
    End Sub

#End Region

#Region "OutputErr"
    Private Sub OutputErr(ByVal ErrString As String)
        ' Outside developer mode nothing is written, so errors passed here are dropped.
        If Devmode = True Then
            Dim FileErr As IO.StreamWriter
            ' AppendText creates the log in the base directory if it is missing and adds to it
            ' otherwise.
            FileErr = IO.File.AppendText(AppDomain.CurrentDomain.BaseDirectory & "LLPMErrLog.txt")
            FileErr.WriteLine(Now.ToString & " " & ErrString)
            FileErr.Flush()
            FileErr.Close()
        End If
    End Sub
#End Region

#Region "Init"
    Public Sub init()
        Try
            ' A file with the .new suffix replaces the updater executable at startup. The paths
            ' are in the base directory, where UpdateInstall starts the updater.
            Dim Updater As String = AppDomain.CurrentDomain.BaseDirectory & "SymeVia Monitor Update.exe"
            If IO.File.Exists(Updater & ".new") Then
                If IO.File.Exists(Updater) Then
                    ' File.Move fails if the target exists, so the old updater is deleted first.
                    IO.File.Delete(Updater)
                End If
                IO.File.Move(Updater & ".new", Updater)
            End If
        Catch
            ' A failed swap is only logged, and startup goes on with whichever updater file is
            ' present.
            OutputErr(Err.GetException.Message)
        End Try

        WebMonitorInternalFilePath = AppDomain.CurrentDomain.BaseDirectory & "ping.htm"

        ' Columns are added in this order, so Name is column 0 of PingTable, the cell the
        ' default-row loop below selects.
        NameCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(NameCol)
        AddressCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(AddressCol)
        IPCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(IPCol)
        CurrCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(CurrCol)
        AvgCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(AvgCol)
        MinCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(MinCol)
        MaxCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(MaxCol)
        SentCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(SentCol)
        ReplyCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(ReplyCol)
        LostCol.DataType = System.Type.GetType("System.String")
        PingTable.Columns.Add(LostCol)
        ' Most ping statistics are stored as strings; only the round trip, offline-since time and
        ' deviation flag have typed columns.
        RoundTripCol.DataType = System.Type.GetType("System.Int32")
        PingTable.Columns.Add(RoundTripCol)
        OfflineSinceCol.DataType = System.Type.GetType("System.DateTime")
        PingTable.Columns.Add(OfflineSinceCol)
        DeviationExcludeCol.DataType = System.Type.GetType("System.Boolean")
        PingTable.Columns.Add(DeviationExcludeCol)

        AvgNameCol.DataType = System.Type.GetType("System.String")
        AvgTable.Columns.Add(AvgNameCol)
        AvgCurrCol.DataType = System.Type.GetType("System.Int32")
        AvgTable.Columns.Add(AvgCurrCol)
        AvgDateCol.DataType = System.Type.GetType("System.DateTime")
        AvgTable.Columns.Add(AvgDateCol)
        AvgSampleResolutionCol.DataType = System.Type.GetType("System.Int32")
        AvgTable.Columns.Add(AvgSampleResolutionCol)
        AvgAvgCol.DataType = System.Type.GetType("System.Int32")
        AvgTable.Columns.Add(AvgAvgCol)
        AvgDeviationCol.DataType = System.Type.GetType("System.Int32")
        AvgTable.Columns.Add(AvgDeviationCol)

        ColorNameCol.DataType = System.Type.GetType("System.String")
        ColorTable.Columns.Add(ColorNameCol)
        ColorRedCol.DataType = System.Type.GetType("System.Int16")
        ColorTable.Columns.Add(ColorRedCol)
        ColorGreenCol.DataType = System.Type.GetType("System.Int16")
        ColorTable.Columns.Add(ColorGreenCol)
        ColorBlueCol.DataType = System.Type.GetType("System.Int16")
        ColorTable.Columns.Add(ColorBlueCol)
        ColorSampleCol.DataType = System.Type.GetType("System.String")
        ColorTable.Columns.Add(ColorSampleCol)

        AlertTypeCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertTypeCol)
        AlertActionCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertActionCol)
        AlertThresholdCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertThresholdCol)
        AlertResetThresholdCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertResetThresholdCol)
        AlertLimitCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertLimitCol)
        AlertEmailNameCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertEmailNameCol)
        AlertOverThresholdSinceCol.DataType = System.Type.GetType("System.DateTime")
        AlertTable.Columns.Add(AlertOverThresholdSinceCol)
        AlertTrippedCol.DataType = System.Type.GetType("System.Boolean")
        AlertTable.Columns.Add(AlertTrippedCol)
        AlertNameCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertNameCol)
        AlertIDCol.DataType = System.Type.GetType("System.String")
        AlertTable.Columns.Add(AlertIDCol)
        AlertThresholdIntCol.DataType = System.Type.GetType("System.Int32")
        AlertTable.Columns.Add(AlertThresholdIntCol)

        EmailNameCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailNameCol)
        EmailFromCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailFromCol)
        EmailToCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailToCol)
        EmailServerCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailServerCol)
        EmailPasswordCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailPasswordCol)
        EmailUserNameCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailUserNameCol)
        EmailSMTPPortCol.DataType = System.Type.GetType("System.String")
        EmailTable.Columns.Add(EmailSMTPPortCol)

        VersionCol.DataType = System.Type.GetType("System.String")
        VersionTable.Columns.Add(VersionCol)
        ChangesCol.DataType = System.Type.GetType("System.String")
        VersionTable.Columns.Add(ChangesCol)

        ' initTable is called only once every table has its columns.
        initTable()

        ' The tray icon is put in this container so it is disposed along with it, and leaves the
        ' tray with the window. Mono's NotifyIcon(IContainer) drops its container, so it is added.
        components = New System.ComponentModel.Container()
        ctxtMenu = New System.Windows.Forms.ContextMenu()
        menuItemShow = New System.Windows.Forms.MenuItem()
        menuItemShowSeperator = New System.Windows.Forms.MenuItem()
        menuItemExit = New System.Windows.Forms.MenuItem()
        menuItemShow.Text = "Show SymeVia Monitor"
        menuItemShowSeperator.Text = "-"
        menuItemExit.Text = "Exit"
        Dim i As Integer
        ctxtMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {menuItemShow, menuItemShowSeperator, menuItemExit})
        trayIcon = New System.Windows.Forms.NotifyIcon(components)
        ' Added explicitly because the constructor alone does not keep the icon in the container
        ' under Mono.
        components.Add(trayIcon)
        trayIcon.Icon = EmbeddedIcon("SymeVia.SymeViaIcon256.ico")
        trayIcon.ContextMenu = ctxtMenu
        trayIcon.Text = "SymeVia Monitor"

        ' Set before the grid's current cell is moved below.
        initDone = True

        ' If several rows match defaultGraph, the last one stays selected.
        For i = 1 To PingTable.Rows.Count - 1
            PingTableRow = PingTable.Rows(i)
            If defaultGraph = PingTableRow("Name") Then
                DG.CurrentCell = DG(0, i)
            End If
        Next
        ' With no match left on row 0, row 1 is selected: the first row the loop checks.
        If DG.CurrentRow.Index < 1 Then
            DG.CurrentCell = DG(0, 1)
        End If
        ' Refreshes the view for the chosen row, then sizes the window.
        DGChangeCell()
        ScaleWindow()
        ' Mono waits forever to map a window that Main_Resize takes out of the taskbar while it is
        ' minimized before it was first shown: a start to the tray is minimized once shown (Main_Shown).
        If startMinimized = True And MinimizeToTray = False Then
            WindowState = FormWindowState.Minimized
        End If
    End Sub

    Public Function EmbeddedIcon(ByVal Name As String) As System.Drawing.Icon
        ' The name must be the full manifest resource name, including its namespace prefix.
        Return New System.Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Name))
    End Function

    ''' <summary>
    ''' Moves a dialog wholly onto its screen's working area, where .NET keeps a CenterParent
    ''' dialog. Mono centres it on its owner after Load, partly off the screen if need be.
    ''' </summary>
    Public Sub KeepOnScreen(ByVal Dialog As Form)
        Dim Area As Rectangle = Screen.FromControl(Dialog).WorkingArea
        ' Each axis is clamped: for a 1920-wide area at 0, a 400-wide dialog at Left 1700 moves to
        ' 1520; a dialog wider than the area lands on its left edge.
        Dialog.Location = New Point(Math.Max(Area.Left, Math.Min(Dialog.Left, Area.Right - Dialog.Width)), Math.Max(Area.Top, Math.Min(Dialog.Top, Area.Bottom - Dialog.Height)))
    End Sub
#End Region

End Class
