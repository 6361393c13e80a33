' Runs once per PingTimer tick and drives the whole monitor. It starts a background ping thread
' for each host row and folds the latest round trips into a rolling per-host sample table. It then
' updates the grid's figures and colours, evaluates offline, latency and packet-loss alerts, and
' builds an HTML status page that is exported on its own interval. Round trips flow from
' MachineListRoundTrip into AvgTable samples, from there into PingTable's display columns, and on
' into WebMonitorStr. The heartbeat flags, AlertTable's Tripped and OverThresholdSince columns,
' and the timestamps for update checks, IP refresh and export persist between ticks. Order
' matters: the heartbeat flags tested early in a tick are refreshed only when the heartbeat rows
' are reached in the row loop.
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions
Imports System.Globalization

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick runs the full cycle in sequence. The loops over PingTable start at index 1 because
    ''' row 0 is styled as the grid header further down and is never pinged or measured.
    ''' </summary>
    Private Sub PingTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingTimer.Tick

        Dim ThreadIndex, RowIndex As Integer
        Dim BaselineIndex, FilterIndex As Integer
        ' The deviation sums are Long so totals over many hosts stay within range; only the
        ' averages are narrowed back to Integer.
        Dim DeviationSum, DeviationFilteredSum As Long
        Dim DeviationCount, DeviationBaseline, DeviationFilteredCount, AverageDeviation As Integer
        Dim AvgLatency, LatencySum, ReplyCount, MinLatency, MaxLatency, LostCount, SampleCount As Integer
        Dim LossPercent As Double
        Dim WebMonitorStr, WebBackColor, WebHeaderColor, WebGridColor, WebTextColor As String
        Dim HostSample() As Boolean
        Dim LatencyVisualCount, LatencyTrippedCount, LossVisualCount, LossTrippedCount, KeptSamples, RoundTrip As Integer
        Dim OfflineVisual As Boolean
        Dim OfflineSpan, Uptime As TimeSpan
        Dim OfflineSeconds, AvgIndex, AvgDeleteIndex As Integer
        Dim AvgRow As DataRow
        Dim AlertView As DataView
        Dim AlertRow As DataRowView
        Dim AlertIndex As Integer
        Dim OfflinePlayer As Media.SoundPlayer
        Dim LatencySeconds As Integer
        Dim OnlinePlayer As Media.SoundPlayer
        Dim LatencyPlayer As Media.SoundPlayer
        Dim LatencyOKPlayer As Media.SoundPlayer
        Dim LossPlayer As Media.SoundPlayer
        Dim LatencySpan As TimeSpan
        Dim LossSeconds As Integer
        Dim LossOKPlayer As Media.SoundPlayer
        Dim LossSpan, LicenseExpiry, WebExportElapsed As TimeSpan
        Dim WebExportSeconds As Long

        'Update form title
        If Me.Text <> FormName Then
            ' Assigning only when the caption differs avoids resetting the window text on every
            ' tick while still picking up changes to FormName.
            Me.Text = FormName
        End If

        'Initialize the web monitor string
        WebMonitorStr = ""

        'Check for license Updates
        If DateAdd(DateInterval.Second, UpdateCheckInterval, UpdateCheckLast) - Now < TimeSpan.Zero Then
            ' The interval test adds UpdateCheckInterval seconds to the last check and subtracts
            ' Now; a negative span means the interval has passed. Example: interval 3600, last
            ' check at 10:00:00 and now 11:00:01 gives -1 s, so the timestamp is reset here before
            ' CheckLicense and CheckUpdate run.
            UpdateCheckLast = Now
            CheckLicense()
            CheckUpdate()
        End If

        'Update the IP address of the machines being monitored
        If DateAdd(DateInterval.Second, 3600, UpdateIPLast) - Now < TimeSpan.Zero Then
            ' Same elapsed-time test with a fixed 3600 seconds, so UpdateIPs runs at most once an
            ' hour. Because the time is stamped first, an UpdateIPs call that throws is not
            ' retried on the next tick.
            UpdateIPLast = Now
            UpdateIPs()
        End If

        ' Start off the web monitor string
        WebMonitorStr &= "<META HTTP-EQUIV=" & ControlChars.Quote & "refresh" & ControlChars.Quote & " CONTENT=" & ControlChars.Quote & Str(WebMonitorPageInterval) & ControlChars.Quote & ">"
        'Setup Document for Mobile Devices
        WebMonitorStr &= "<meta name=" & ControlChars.Quote & "viewport" & ControlChars.Quote & " content=" & ControlChars.Quote & "width=device-width; initial-scale=1.0; maximum-scale=1.0;" & ControlChars.Quote & ">"
        ' The page reloads itself every WebMonitorPageInterval seconds through the refresh meta
        ' tag above. Str puts a leading space before non-negative numbers, so 30 is written as "
        ' 30" inside that attribute.
        WebMonitorStr &= "<META HTTP-EQUIV=" & ControlChars.Quote & "CACHE-CONTROL" & ControlChars.Quote & " CONTENT=" & ControlChars.Quote & "NO-CACHE" & ControlChars.Quote & ">"
        WebMonitorStr &= "<head>" & cr
        WebMonitorStr &= "<style type=" & ControlChars.Quote & "text/css" & ControlChars.Quote & ">" & cr
        WebMonitorStr &= "<!--" & cr
        WebMonitorStr &= "body {background-color:black;color:white;font-family:" & ControlChars.Quote & "Segoe UI" & ControlChars.Quote & ",Arial,Helvetica;font-size:10px}" & cr
        WebMonitorStr &= "-->" & cr
        WebMonitorStr &= "</style>" & cr
        WebMonitorStr &= "</head>" & cr
        WebMonitorStr &= "<span style=" & ControlChars.Quote & "font-size:14px;font-weight:bold" & ControlChars.Quote & ">" & WebFormName & "</span>"

        ' The deviation and update notices are appended after the title on the same line. Each
        ' builds an rgb() string from the colour's R, G and B bytes, so Fuchsia becomes "rgb( 255,
        ' 0, 255)" because Str pads each number with a leading space.
        If deviationMode = True Then
            WebTextColor = "rgb(" & Str(Color.Fuchsia.R) & "," & Str(Color.Fuchsia.G) & "," & Str(Color.Fuchsia.B) & ")"
            WebMonitorStr &= "<span style=" & ControlChars.Quote & "font-size:14px;color:" & WebTextColor & ControlChars.Quote & ">" & " - Deviation Mode</span>"

        End If

        If updateAvailable = True Then
            WebTextColor = "rgb(" & Str(Color.Yellow.R) & "," & Str(Color.Yellow.G) & "," & Str(Color.Yellow.B) & ")"
            WebMonitorStr &= "<span style=" & ControlChars.Quote & "font-size:14px;color:" & WebTextColor & ControlChars.Quote & ">" & " - Update Available</span>"

        End If


        ' Closes the title line; the status table starts next.
        WebMonitorStr &= "<br>"

        'Start new table from the last row inserted and set up headers
        WebBackColor = "rgb(" & Str(GetColor("normalrow").r) & "," & Str(GetColor("normalrow").g) & "," & Str(GetColor("normalrow").b) & ")"
        ' Header text uses the header colour on the normal row background. The table background is
        ' the grid colour, so the one-pixel CELLSPACING gaps show as grid lines.
        WebHeaderColor = "rgb(" & Str(GetColor("header").r) & "," & Str(GetColor("header").g) & "," & Str(GetColor("header").b) & ")"
        WebGridColor = "rgb(" & Str(GetColor("grid").r) & "," & Str(GetColor("grid").g) & "," & Str(GetColor("grid").b) & ")"
        WebMonitorStr &= "<table bordercolor = " & ControlChars.Quote & "#323232" & ControlChars.Quote & "  Border =0 CELLSPACING=1 CELLPADDING=1 style=" & ControlChars.Quote & "table-layout:fixed;font-family:'Segoe UI',Arial,Helvetica;font-size:11px;background-color:" & WebGridColor & ControlChars.Quote & ">" & cr
        WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:" & WebHeaderColor & ";background-color:" & WebBackColor & ControlChars.Quote & ">" & cr

        ' WebMonitorColumns holds one flag per column in a fixed order: Name, Address, IP, Curr,
        ' Avg, Min, Max, Sent, Reply, Lost %. The same indices are tested again for every data
        ' row, so header and body cells line up only while both blocks use the same order.
        If WebMonitorColumns(0) = True Then
            WebMonitorStr &= "<td width=120 align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">Name</td>" & cr
        End If
        If WebMonitorColumns(1) = True Then
            WebMonitorStr &= "<td width=120 align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">Address</td>" & cr
        End If
        If WebMonitorColumns(2) = True Then
            WebMonitorStr &= "<td width=100 align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">IP</td>" & cr
        End If
        If WebMonitorColumns(3) = True Then
            WebMonitorStr &= "<td width=77 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Curr</td>" & cr
        End If
        If WebMonitorColumns(4) = True Then
            WebMonitorStr &= "<td width=49 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Avg</td>" & cr
        End If
        If WebMonitorColumns(5) = True Then
            WebMonitorStr &= "<td width=49 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Min</td>" & cr
        End If
        If WebMonitorColumns(6) = True Then
            WebMonitorStr &= "<td width=49 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Max</td>" & cr
        End If
        If WebMonitorColumns(7) = True Then
            WebMonitorStr &= "<td width=59 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Sent</td>" & cr
        End If
        If WebMonitorColumns(8) = True Then
            WebMonitorStr &= "<td width=59 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Reply</td>" & cr
        End If
        If WebMonitorColumns(9) = True Then
            WebMonitorStr &= "<td width=59 align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">Lost %</td>" & cr
        End If


        WebMonitorStr &= "</tr>" & cr

        'Increment the total number of pings tried
        TotalPings += 1
        ' TotalPings counts ticks, not individual pings: it rises by one per tick however many
        ' hosts are pinged.
        Options.TotalPingIntervalsLabel.Text = Str(TotalPings)

        'Update the total uptime of software
        Uptime = Now - TotalUptime
        ' TotalUptime is used as the start time, so Uptime is the time since then. Str padding
        ' gives text like " 1days: 2hrs: 5min: 9sec".
        Options.UptimeLabel.Text = Str(Uptime.Days) & "days:" & Str(Uptime.Hours) & "hrs:" & Str(Uptime.Minutes) & "min:" & Str(Uptime.Seconds) & "sec"


        'Create new threads for each of the machines to ping and get the last pings results
        For ThreadIndex = 1 To PingTable.Rows.Count - 1

            ' The address is copied into MachineListAddress at the same index as the row. The log
            ' entries and alert emails below read it from there by row index.
            PingTableRow = PingTable.Rows(ThreadIndex)
            MachineListAddress(ThreadIndex) = PingTableRow("Address")
            ' One new thread is started per host per tick, and the loop does not wait for them.
            ' The round trips read later in this tick are whatever MachineListRoundTrip holds at
            ' that moment, not necessarily the results of the pings started here.
            oOutputThread = New Thread(New ThreadStart(AddressOf pingresult))

            Try
                With oOutputThread
                    ' Str(ThreadIndex) names the thread with a leading space, for example " 3" for
                    ' row 3. As background threads, these do not keep the process alive when the
                    ' form closes.
                    .Name = Str(ThreadIndex)
                    .Priority = ThreadPriority.BelowNormal
                    .IsBackground = True
                    .Start()
                End With
            Catch ex As Exception
                ' Outside Devmode a failed start is dropped without notice, and that host simply
                ' gets no new ping this tick.
                If Devmode = True Then
                    MessageBox.Show(ex.Message)
                End If
            End Try

        Next

        'Calculate Deviation Mode Baseline
        DeviationSum = 0
        DeviationCount = 0
        DeviationBaseline = 0

        ' The baseline is the floored mean of every round trip that got a reply (not 999999) and
        ' whose row is not flagged deviationExclude. Heartbeat names are not checked here, so
        ' heartbeat rows count toward the baseline unless that flag excludes them. Example: 20,
        ' 30, 40 and 200 ms sum to 290, and Int(290 / 4) gives a baseline of 72.
        If deviationMode = True Then
            For BaselineIndex = 1 To PingTable.Rows.Count - 1
                PingTableRow = PingTable.Rows(BaselineIndex)
                If MachineListRoundTrip(BaselineIndex) <> 999999 AndAlso PingTableRow("deviationExclude") = False Then
                    DeviationSum += MachineListRoundTrip(BaselineIndex)
                    DeviationCount += 1
                End If
            Next
        End If

        ' With no qualifying hosts, or outside deviation mode, the baseline stays 0.
        If DeviationCount > 0 Then
            DeviationBaseline = CInt(Int(DeviationSum / DeviationCount))
        Else
            DeviationBaseline = 0
        End If

        'Average only the round trips close to the baseline
        DeviationFilteredSum = 0
        DeviationFilteredCount = 0
        AverageDeviation = 0

        ' A second pass keeps only round trips within 100 ms of the baseline, so one far-off host
        ' does not pull the reference value. Continuing the example, 20, 30 and 40 are within 100
        ' of 72 but 200 is 128 away, so AverageDeviation is Int(90 / 3) = 30.
        If deviationMode = True Then
            For FilterIndex = 1 To PingTable.Rows.Count - 1
                PingTableRow = PingTable.Rows(FilterIndex)
                If MachineListRoundTrip(FilterIndex) <> 999999 AndAlso PingTableRow("DeviationExclude") = False AndAlso Math.Abs(MachineListRoundTrip(FilterIndex) - DeviationBaseline) < 100 Then
                    DeviationFilteredSum += MachineListRoundTrip(FilterIndex)
                    DeviationFilteredCount += 1
                End If
            Next
        End If

        ' If no host lies inside the band, AverageDeviation is 0, and deviation-mode rows below
        ' report their raw round trip as their deviation.
        If DeviationFilteredCount > 0 Then
            AverageDeviation = CInt(Int(DeviationFilteredSum / DeviationFilteredCount))
        Else
            AverageDeviation = 0
        End If

        'Log heartbeat loss and recovery
        If PrimaryHeartbeat = True Or SecondaryHeartbeat = True Then
            ' The heartbeat flags tested here were set while processing the heartbeat rows on an
            ' earlier tick, so a loss or recovery is logged one tick after it is seen.
            ' HeartbeatDownLogged makes each transition produce a single log entry rather than one
            ' per tick.
            If HeartbeatDownLogged = True Then
                LogAdd(Now, "Heartbeat", "", "Responding Again")
            End If
            HeartbeatDownLogged = False
        ElseIf Not PrimaryHeartbeat And Not SecondaryHeartbeat Then
            If HeartbeatDownLogged = False Then
                LogAdd(Now, "Heartbeat", "", "Not Responding")
                ' The balloon is shown for 5000 ms, and only while the tray icon is visible.
                If trayIcon.Visible Then
                    trayIcon.BalloonTipText = "Network Interrupted"
                    trayIcon.ShowBalloonTip(5000)
                End If
                HeartbeatDownLogged = True
            End If
        End If

        'Loop through each row and check for thresholds
        For RowIndex = 1 To PingTable.Rows.Count - 1

            ' Each PingTable row is a host. Hosts are matched to their samples in AvgTable and to
            ' their alerts in AlertTable by the Name column alone, so two hosts sharing a Name
            ' would pool their samples and alerts.
            PingTableRow = PingTable.Rows(RowIndex)

            ' HostSample runs parallel to AvgTable.Rows and marks which sample rows belong to this
            ' host. It is rebuilt per host because the previous host's pruning and new sample
            ' change AvgTable's row count.
            ReDim HostSample(AvgTable.Rows.Count)

            'Manage the records of the average and maximums
            For AvgIndex = 0 To AvgTable.Rows.Count - 1
                AvgTableRow = AvgTable.Rows(AvgIndex)

                If AvgTableRow("Name") = PingTableRow("Name") Then
                    HostSample(AvgIndex) = True
                End If

            Next

            'Delete the older rows
            KeptSamples = 0

            ' Walks from the newest sample, at the end of the table, backward. It keeps this
            ' host's rows while KeptSamples is at most AvgSamplesMax * (1000 / PingInterval) - 2
            ' and deletes older ones. Example: AvgSamplesMax 60 and PingInterval 1000 give 58, so
            ' counts 0 through 58 keep 59 rows, and the sample added below makes 60. At
            ' PingInterval 500 the limit is 118, keeping 119 rows plus the new one. Walking
            ' backward keeps the indices valid while rows are being marked.
            For AvgDeleteIndex = AvgTable.Rows.Count - 1 To 0 Step -1
                AvgTableRow = AvgTable.Rows(AvgDeleteIndex)

                If HostSample(AvgDeleteIndex) = True And KeptSamples <= AvgSamplesMax * (1000 / PingInterval) - 2 Then
                    KeptSamples = KeptSamples + 1
                Else
                    If HostSample(AvgDeleteIndex) = True Then
                        AvgTableRow.Delete()

                    End If

                End If
            Next

            ' Delete only marks rows. AcceptChanges removes them from the collection, so the
            ' sample scan below and the next host's indexing see only live rows.
            AvgTable.AcceptChanges()

            PingTableRow = PingTable.Rows(RowIndex)

            AvgLatency = 0
            LatencySum = 0
            ReplyCount = 0
            ' MinLatency starts at 999999 so the first reply lowers it. If the window holds no
            ' reply at all, Min shows 999999ms and Max shows 0ms.
            MinLatency = 999999
            MaxLatency = 0
            ' AvgLatency and LossPercent stay 0 for any host that skips the sample block below.
            LossPercent = 0
            LostCount = 0
            SampleCount = 0


            ' In deviation mode, a replying, non-heartbeat, non-excluded host reports its distance
            ' from AverageDeviation instead of its raw time. With AverageDeviation 30, a host at
            ' 40 ms becomes 10 and one at 200 ms becomes 170. This value, not the raw one, is
            ' stored as Curr in AvgTable, so the averages, min, max and latency alerts all work in
            ' deviation terms.
            If deviationMode = True And MachineListRoundTrip(RowIndex) <> 999999 And PingTableRow("Name") <> "Primary Heartbeat" And PingTableRow("Name") <> "Secondary Heartbeat" And PingTableRow("DeviationExclude") = False Then
                RoundTrip = Math.Abs(MachineListRoundTrip(RowIndex) - AverageDeviation)
            Else
                RoundTrip = MachineListRoundTrip(RowIndex)
            End If

            ' While both heartbeats are down, only the heartbeat rows get new samples and
            ' recalculated figures. Other hosts keep the values from their last good tick, so a
            ' global outage is not counted as each host's own loss.
            If PrimaryHeartbeat = True Or SecondaryHeartbeat = True Or PingTableRow("Name") = "Primary Heartbeat" Or PingTableRow("Name") = "Secondary Heartbeat" Then

                'Create new average table row
                AvgTableRow = AvgTable.NewRow
                ' Curr holds 999999 for a ping with no reply. SampleResolution and AvgDeviation
                ' record the interval and reference value in force for this sample.
                AvgTableRow("Name") = PingTableRow("Name")
                AvgTableRow("Curr") = RoundTrip
                AvgTableRow("Date") = Now()
                AvgTableRow("SampleResolution") = PingInterval
                AvgTableRow("AvgDeviation") = AverageDeviation
                AvgTable.Rows.Add(AvgTableRow)

                'Perform calculations based on correct ping results
                For Each AvgRow In AvgTable.Rows
                    If AvgRow("Name") = PingTableRow("Name") Then
                        SampleCount += 1
                        If AvgRow("Curr") <> 999999 Then
                            ReplyCount += 1
                            LatencySum += AvgRow("Curr")

                            If AvgRow("Curr") < MinLatency Then
                                MinLatency = AvgRow("Curr")
                            End If
                            If AvgRow("Curr") > MaxLatency Then
                                MaxLatency = AvgRow("Curr")
                            End If
                        Else
                            LostCount += 1
                        End If
                    End If
                Next

                If ReplyCount > 0 Then
                    ' Math.Round with no mode rounds halves to even, so a mean of 30.5 becomes 30
                    ' and 31.5 becomes 32. With no replies in the window, the average is set to
                    ' 999999, the same marker used for a lost ping.
                    AvgLatency = CInt(Math.Round(LatencySum / ReplyCount, 0))
                Else
                    AvgLatency = 999999
                End If
                ' Avg is written onto the sample row just added, after the scan that already
                ' counted it.
                AvgTableRow("Avg") = AvgLatency

                If LostCount > 0 Then
                    ' Loss is the share of all window samples with no reply: 3 lost out of 60
                    ' gives 5.
                    LossPercent = LostCount / SampleCount * 100
                Else
                    LossPercent = 0
                End If

                'Update Data Grid Cell
                PingTableRow("Sent") = Str(ReplyCount + LostCount)
                ' Sent is ReplyCount + LostCount, which equals SampleCount. Str gives these
                ' display strings a leading space, for example " 57" and " 42ms".
                PingTableRow("Reply") = Str(ReplyCount)
                PingTableRow("Curr") = Str(RoundTrip) & "ms"
                PingTableRow("Avg") = Str(AvgLatency) & "ms"
                PingTableRow("Min") = Str(MinLatency) & "ms"
                PingTableRow("Max") = Str(MaxLatency) & "ms"


                ' Sent and Reply are read back from their strings and truncated with Int, so this
                ' test matches LostCount > 0. Lost is rounded to two places: 1 lost out of 3 gives
                ' 33.333 and shows " 33.33%".
                If Int(PingTableRow("Sent")) - Int(PingTableRow("reply")) > 0 Then
                    PingTableRow("Lost") = Str(Math.Round(LossPercent, 2)) & "%"
                Else
                    PingTableRow("Lost") = "0.00%"
                End If
            End If

            'Check for offline alerts
            OfflineSpan = Now() - Date.Parse(PingTableRow("OfflineSince"))
            ' OfflineSince is set to Now whenever the host replies, so for a host without a reply
            ' this span is the time since its last reply. OfflineSeconds is what the offline alert
            ' thresholds are compared against.
            OfflineSeconds = Int(OfflineSpan.TotalSeconds)

            'Reset Counter variables
            LatencyVisualCount = 0
            LatencyTrippedCount = 0
            LossVisualCount = 0
            LossTrippedCount = 0
            OfflineVisual = False

            ' Same gate as the sample block. The heartbeat flags can change inside this row loop,
            ' so rows after a heartbeat row see its new state in this same tick.
            If PrimaryHeartbeat = True Or SecondaryHeartbeat = True Or PingTableRow("Name") = "Primary Heartbeat" Or PingTableRow("Name") = "Secondary Heartbeat" Then

                ' A reply marks the named heartbeat as up and restarts the offline clock. No reply
                ' leaves OfflineSince alone, so the offline span keeps growing.
                If RoundTrip <> 999999 Then

                    If PingTableRow("Name") = "Primary Heartbeat" Then
                        PrimaryHeartbeat = True
                    End If
                    If PingTableRow("Name") = "Secondary Heartbeat" Then
                        SecondaryHeartbeat = True
                    End If

                    PingTableRow("OfflineSince") = Now()

                Else
                    If PingTableRow("Name") = "Primary Heartbeat" Then
                        PrimaryHeartbeat = False
                    End If
                    If PingTableRow("Name") = "Secondary Heartbeat" Then
                        SecondaryHeartbeat = False
                    End If

                    ' Curr then shows how long the host has been without a reply as
                    ' days:hours:minutes:seconds, each part padded by Str, such as " 0: 0: 2: 15".
                    ' This overwrites the round-trip text set above.
                    PingTableRow("Curr") = Str(OfflineSpan.Days) & ":" & Str(OfflineSpan.Hours) & ":" & Str(OfflineSpan.Minutes) & ":" & Str(OfflineSpan.Seconds)
                End If

                'Check for offline alert
                AlertView = AlertTable.DefaultView
                ' Sorting by Threshold runs each host's alerts in threshold order. Only Tripped
                ' and OverThresholdSince are written inside the loop, and neither is the sort key,
                ' so the view's order holds while iterating.
                AlertView.Sort = "Threshold"

                For AlertIndex = 0 To AlertView.Count - 1

                    ' Every alert row is tested against all three alert types; the Name and Type
                    ' checks pick out the rows that apply to this host.
                    AlertRow = AlertView.Item(AlertIndex)

                    'Go through alert database and find the correct line based on the machine and alert type
                    If AlertRow("Name") = PingTableRow("Name") And AlertRow("Type") = "offline" Then

                        'Execute action if threshold is met and alert has not triggered
                        If RoundTrip = 999999 Then
                            ' Each offline action fires once the host has gone without a reply for
                            ' at least Threshold seconds; a 60-second log alert trips on the first
                            ' tick where OfflineSeconds reaches 60. Visual is the exception: in
                            ' this method it never sets Tripped and instead raises OfflineVisual
                            ' on every tick while the condition holds.
                            If AlertRow("Tripped") = False And AlertRow("Threshold") <= OfflineSeconds And AlertRow("Action") = "visual" Then
                                OfflineVisual = True
                            End If

                            If AlertRow("Tripped") = False And AlertRow("Threshold") <= OfflineSeconds And AlertRow("Action") = "sound" Then
                                If OfflineAlertSound = True Then
                                    OfflinePlayer = New Media.SoundPlayer
                                    ' Play returns without waiting for the sound. SoundLocation is
                                    ' a relative path, so the file is looked up against the
                                    ' process's current directory.
                                    OfflinePlayer.SoundLocation = "resources/offlinealert.wav"
                                    OfflinePlayer.Play()
                                End If
                                ' Tripped is set even when OfflineAlertSound is off, so turning
                                ' sound on later does not replay an alert that has already
                                ' tripped.
                                AlertRow("Tripped") = True
                            End If

                            If AlertRow("Tripped") = False And AlertRow("Threshold") <= OfflineSeconds And AlertRow("Action") = "log" Then

                                LogAdd(Now, PingTableRow("Name"), MachineListAddress(RowIndex), "Offline")
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Threshold") <= OfflineSeconds And AlertRow("Action") = "email" Then

                                If OfflineAlertEmail = True Then
                                    ' SetMailInfo is handed the alert's EmailName before slots 6
                                    ' and 7 of the shared SendMailInfo array take the subject and
                                    ' body built by ParseString. The threshold is passed as text
                                    ' such as " 60 seconds".
                                    SetMailInfo(AlertRow("EmailName"))
                                    SendMailInfo(6) = ParseString(OfflineAlertEmailSubject, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), "", (Str(AlertRow("Threshold")) & " seconds"), "")
                                    SendMailInfo(7) = ParseString(OfflineAlertEmailBody, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), "", (Str(AlertRow("Threshold")) & " seconds"), "")
                                    oOutputThread = New Thread(New ParameterizedThreadStart(AddressOf SendMail))

                                    Try
                                        With oOutputThread
                                            .Name = Str(RowIndex) & "email"
                                            .Priority = ThreadPriority.BelowNormal
                                            .IsBackground = True
                                            ' The thread gets a Clone of SendMailInfo, a shallow
                                            ' copy of the array. Later alerts in this tick that
                                            ' overwrite slots 6 and 7 therefore do not change the
                                            ' mail this thread sends.
                                            .Start(SendMailInfo.Clone())
                                        End With
                                    Catch ex As Exception
                                        If Devmode = True Then
                                            MessageBox.Show(ex.Message)
                                        End If
                                    End Try
                                    ' Unlike sound, an offline email alert is marked tripped only
                                    ' when OfflineAlertEmail is on. With it off, the alert stays
                                    ' untripped and is tested again each tick.
                                    AlertRow("Tripped") = True
                                End If
                            End If
                        Else
                            ' Any reply restarts this alert's OverThresholdSince clock. It also
                            ' sends the matching recovery action for each tripped sound, log or
                            ' email alert, then clears Tripped so the next outage can fire again.
                            AlertRow("OverThresholdSince") = Now()

                            ' The recovery sound plays only for alerts that tripped, and Tripped
                            ' is cleared whether or not OnlineAlertSound is on.
                            If AlertRow("Tripped") = True And AlertRow("Action") = "sound" Then
                                If OnlineAlertSound = True Then
                                    OnlinePlayer = New Media.SoundPlayer
                                    OnlinePlayer.SoundLocation = "resources/onlinealert.wav"
                                    OnlinePlayer.Play()
                                End If
                                AlertRow("Tripped") = False
                            End If

                            If AlertRow("Tripped") = True And AlertRow("Action") = "log" Then

                                LogAdd(Now, PingTableRow("Name"), MachineListAddress(RowIndex), "Online")

                                AlertRow("Tripped") = False
                            End If
                            ' Tripped is cleared even when OnlineAlertEmail is off, so the
                            ' recovery mail is skipped rather than held back.
                            If AlertRow("Tripped") = True And AlertRow("Action") = "email" Then
                                If OnlineAlertEmail = True Then
                                    SetMailInfo(AlertRow("EmailName"))
                                    SendMailInfo(6) = ParseString(OnlineAlertEmailSubject, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), "", "", "")
                                    SendMailInfo(7) = ParseString(OnlineAlertEmailBody, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), "", "", "")
                                    oOutputThread = New Thread(New ParameterizedThreadStart(AddressOf SendMail))

                                    Try
                                        With oOutputThread
                                            .Name = Str(RowIndex) & "email"
                                            .Priority = ThreadPriority.BelowNormal
                                            .IsBackground = True
                                            .Start(SendMailInfo.Clone())
                                        End With
                                    Catch ex As Exception
                                        If Devmode = True Then
                                            MessageBox.Show(ex.Message)
                                        End If
                                    End Try
                                End If
                                AlertRow("Tripped") = False
                            End If
                        End If
                    End If

                    'Check for latency alerts
                    If AlertRow("Name") = PingTableRow("Name") And AlertRow("Type") = "latency" And RoundTrip <> 999999 Then

                        'Execute action if threshold is met and alert has not triggered
                        If AlertRow("Action") = "visual" Then
                            ' Latency alerts are evaluated only on ticks where the host replied,
                            ' so during an outage the latency alert state is left as it was. Every
                            ' visual latency alert counts toward LatencyVisualCount whether or not
                            ' it is over threshold.
                            LatencyVisualCount = LatencyVisualCount + 1
                        End If

                        ' The threshold is compared with the windowed average, not the current
                        ' ping. OverThresholdSince is reset to Now on every tick the average is
                        ' below Threshold, so LatencySeconds is how long the average has stayed at
                        ' or above it without a break. Example: with Threshold 200 and Limit 30,
                        ' if the last tick below 200 was at 12:00:00, the alert trips on the first
                        ' tick at or after 12:00:30.
                        If AvgLatency >= AlertRow("Threshold") Then
                            LatencySpan = Now() - Date.Parse(AlertRow("OverThresholdSince"))
                            LatencySeconds = Int(LatencySpan.TotalSeconds)
                            ' A visual alert is counted as tripped on every tick the limit holds,
                            ' whether or not it tripped before. The other actions fire once and
                            ' then wait for a reset.
                            If AlertRow("Action") = "visual" And AlertRow("Limit") <= LatencySeconds Then
                                LatencyTrippedCount = LatencyTrippedCount + 1
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Action") = "sound" And AlertRow("Limit") <= LatencySeconds Then
                                If LatencyAlertSound = True Then
                                    LatencyPlayer = New Media.SoundPlayer
                                    LatencyPlayer.SoundLocation = "resources/latencyalert.wav"
                                    LatencyPlayer.Play()
                                End If
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Action") = "log" And AlertRow("Limit") <= LatencySeconds Then

                                LogAdd(Now, PingTableRow("Name"), MachineListAddress(RowIndex), "Latency above: " & Str(AlertRow("Threshold")) & "ms")
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Action") = "email" And AlertRow("Limit") <= LatencySeconds Then

                                If LatencyAlertEmail = True Then
                                    SetMailInfo(AlertRow("EmailName"))
                                    SendMailInfo(6) = ParseString(LatencyAlertEmailSubject, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("Threshold")) & "ms", Str(AlertRow("Limit")), "")
                                    SendMailInfo(7) = ParseString(LatencyAlertEmailBody, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("Threshold")) & "ms", Str(AlertRow("Limit")), "")
                                    oOutputThread = New Thread(New ParameterizedThreadStart(AddressOf SendMail))

                                    Try
                                        With oOutputThread
                                            .Name = Str(RowIndex) & "email"
                                            .Priority = ThreadPriority.BelowNormal
                                            .IsBackground = True
                                            .Start(SendMailInfo.Clone())
                                        End With
                                    Catch ex As Exception
                                        If Devmode = True Then
                                            MessageBox.Show(ex.Message)
                                        End If
                                    End Try
                                End If
                                AlertRow("Tripped") = True
                            End If
                        Else
                            ' Below Threshold, the alert resets only once the average falls to
                            ' ResetThreshold or lower, which gives hysteresis. Example: with
                            ' Threshold 200 and ResetThreshold 150, an average of 180 keeps a
                            ' tripped alert tripped, and a tripped visual alert still counts
                            ' toward the colour. An average of 140 clears it and sends the OK
                            ' sound, log or email.
                            AlertRow("OverThresholdSince") = Now()

                            If AvgLatency > AlertRow("ResetThreshold") And AlertRow("Action") = "visual" And AlertRow("Tripped") = True Then
                                LatencyTrippedCount = LatencyTrippedCount + 1
                            Else
                                If AvgLatency <= AlertRow("ResetThreshold") And AlertRow("Action") = "visual" And AlertRow("Tripped") = True Then
                                    AlertRow("Tripped") = False
                                End If
                            End If

                            ' As with the offline alerts, Tripped is cleared even when the OK
                            ' sound is disabled.
                            If AlertRow("Tripped") = True And AvgLatency <= AlertRow("ResetThreshold") And AlertRow("Action") = "sound" Then
                                If LatencyAlertOKSound = True Then
                                    LatencyOKPlayer = New Media.SoundPlayer
                                    LatencyOKPlayer.SoundLocation = "resources/latencyok.wav"
                                    LatencyOKPlayer.Play()
                                End If
                                AlertRow("Tripped") = False
                            End If

                            If AlertRow("Tripped") = True And AvgLatency <= AlertRow("ResetThreshold") And AlertRow("Action") = "log" Then

                                ' The recovery log quotes Threshold, while the OK email below
                                ' quotes ResetThreshold.
                                LogAdd(Now, PingTableRow("Name"), MachineListAddress(RowIndex), "Latency now below: " & Str(AlertRow("Threshold")) & "ms")
                                AlertRow("Tripped") = False
                            End If
                            If AlertRow("Tripped") = True And AvgLatency <= AlertRow("ResetThreshold") And AlertRow("Action") = "email" Then

                                If LatencyAlertOKEmail = True Then
                                    SetMailInfo(AlertRow("EmailName"))
                                    SendMailInfo(6) = ParseString(LatencyAlertEmailResetSubject, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("ResetThreshold")) & "ms", "", "")
                                    SendMailInfo(7) = ParseString(LatencyAlertEmailResetBody, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("ResetThreshold")) & "ms", "", "")
                                    oOutputThread = New Thread(New ParameterizedThreadStart(AddressOf SendMail))

                                    Try
                                        With oOutputThread
                                            .Name = Str(RowIndex) & "email"
                                            .Priority = ThreadPriority.BelowNormal
                                            .IsBackground = True
                                            .Start(SendMailInfo.Clone())
                                        End With
                                    Catch ex As Exception
                                        If Devmode = True Then
                                            MessageBox.Show(ex.Message)
                                        End If
                                    End Try
                                End If
                                ' Tripped is cleared whether or not LatencyAlertOKEmail is on.
                                AlertRow("Tripped") = False
                            End If
                        End If
                    End If

                    'Check for packetloss alerts
                    If AlertRow("Name") = PingTableRow("Name") And AlertRow("Type") = "packetloss" And RoundTrip <> 999999 Then
                        'Execute action if threshold is met and alert has not triggered
                        If AlertRow("Action") = "visual" Then
                            ' Packet-loss alerts follow the same rules as the latency ones, with
                            ' LossPercent in place of AvgLatency and the counts going to the loss
                            ' counters. They are likewise evaluated only when this tick's round
                            ' trip is a reply.
                            LossVisualCount = LossVisualCount + 1
                        End If

                        ' Example: with Threshold 5 and Limit 60, 3 of 60 samples lost gives 5,
                        ' which meets the threshold. The alert trips once loss has stayed at or
                        ' above 5 for 60 seconds with no tick below it.
                        If LossPercent >= AlertRow("Threshold") Then
                            LossSpan = Now() - Date.Parse(AlertRow("OverThresholdSince"))
                            LossSeconds = Int(LossSpan.TotalSeconds)
                            If AlertRow("Action") = "visual" And AlertRow("Limit") <= LossSeconds Then
                                LossTrippedCount = LossTrippedCount + 1
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Action") = "sound" And AlertRow("Limit") <= LossSeconds Then
                                If LossAlertSound = True Then
                                    LossPlayer = New Media.SoundPlayer
                                    LossPlayer.SoundLocation = "resources/lossalert.wav"
                                    LossPlayer.Play()
                                End If
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Action") = "log" And AlertRow("Limit") <= LossSeconds Then

                                LogAdd(Now, PingTableRow("Name"), MachineListAddress(RowIndex), "Loss above: " & Str(AlertRow("Threshold")) & "%")
                                AlertRow("Tripped") = True
                            End If
                            If AlertRow("Tripped") = False And AlertRow("Action") = "email" And AlertRow("Limit") <= LossSeconds Then

                                If LossAlertEmail = True Then
                                    SetMailInfo(AlertRow("EmailName"))
                                    ' Loss emails also pass the current loss rounded to two
                                    ' places, such as " 5%", as the last ParseString argument.
                                    SendMailInfo(6) = ParseString(LossAlertEmailSubject, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("Threshold")) & "%", Str(AlertRow("Limit")), Str(Math.Round(LossPercent, 2)) & "%")
                                    SendMailInfo(7) = ParseString(LossAlertEmailBody, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("Threshold")) & "%", Str(AlertRow("Limit")), Str(Math.Round(LossPercent, 2)) & "%")
                                    oOutputThread = New Thread(New ParameterizedThreadStart(AddressOf SendMail))

                                    Try
                                        With oOutputThread
                                            .Name = Str(RowIndex) & "email"
                                            .Priority = ThreadPriority.BelowNormal
                                            .IsBackground = True
                                            .Start(SendMailInfo.Clone())
                                        End With
                                    Catch ex As Exception
                                        If Devmode = True Then
                                            MessageBox.Show(ex.Message)
                                        End If
                                    End Try
                                End If
                                AlertRow("Tripped") = True
                            End If
                        Else
                            ' Hysteresis works as for latency: with ResetThreshold 2, a loss of
                            ' 3.33 keeps a tripped alert tripped and 1.67 clears it.
                            AlertRow("OverThresholdSince") = Now()

                            If LossPercent > AlertRow("ResetThreshold") And AlertRow("Action") = "visual" And AlertRow("Tripped") = True Then
                                LossTrippedCount = LossTrippedCount + 1
                            Else
                                If LossPercent <= AlertRow("ResetThreshold") And AlertRow("Action") = "visual" And AlertRow("Tripped") Then
                                    AlertRow("Tripped") = False
                                End If
                            End If

                            If AlertRow("Tripped") = True And LossPercent <= AlertRow("ResetThreshold") And AlertRow("Action") = "sound" Then
                                If LossAlertOKSound = True Then
                                    LossOKPlayer = New Media.SoundPlayer
                                    LossOKPlayer.SoundLocation = "resources/lossok.wav"
                                    LossOKPlayer.Play()
                                End If
                                AlertRow("Tripped") = False
                            End If

                            If AlertRow("Tripped") = True And LossPercent <= AlertRow("ResetThreshold") And AlertRow("Action") = "log" Then

                                ' As with latency, the recovery log quotes Threshold and the reset
                                ' email quotes ResetThreshold.
                                LogAdd(Now, PingTableRow("Name"), MachineListAddress(RowIndex), "Loss now below: " & Str(AlertRow("Threshold")) & "%")
                                AlertRow("Tripped") = False
                            End If
                            If AlertRow("Tripped") = True And LossPercent <= AlertRow("ResetThreshold") And AlertRow("Action") = "email" Then

                                If LossAlertOKEmail = True Then
                                    SetMailInfo(AlertRow("EmailName"))
                                    SendMailInfo(6) = ParseString(LossAlertEmailResetSubject, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("ResetThreshold")) & "%", "", Str(Math.Round(LossPercent, 2)) & "%")
                                    SendMailInfo(7) = ParseString(LossAlertEmailResetBody, PingTableRow("Name"), MachineListAddress(RowIndex), Now(), Str(AlertRow("ResetThreshold")) & "%", "", Str(Math.Round(LossPercent, 2)) & "%")
                                    oOutputThread = New Thread(New ParameterizedThreadStart(AddressOf SendMail))

                                    Try
                                        With oOutputThread
                                            .Name = Str(RowIndex) & "email"
                                            .Priority = ThreadPriority.BelowNormal
                                            .IsBackground = True
                                            .Start(SendMailInfo.Clone())
                                        End With
                                    Catch ex As Exception
                                        If Devmode = True Then
                                            MessageBox.Show(ex.Message)
                                        End If
                                    End Try
                                End If
                                ' Tripped is cleared regardless of LossAlertOKEmail.
                                AlertRow("Tripped") = False
                            End If
                        End If
                    End If
                Next
            End If

            'Color the web monitor status of machine depending if it is in offline status or online
            If PrimaryHeartbeat = True Or SecondaryHeartbeat = True Then
                ' Colour priority runs offline visual first, then latency and loss both tripped,
                ' then latency only, then loss only, then the normal or heartbeat colours. When
                ' neither heartbeat is up, every non-heartbeat host takes the global-offline
                ' colours instead, whatever its own alerts say.
                If OfflineVisual = True Then
                    DG.Rows(RowIndex).DefaultCellStyle.ForeColor = GetColor("offlinetext")
                    DG.Rows(RowIndex).DefaultCellStyle.BackColor = GetColor("offlinerow")
                    WebBackColor = "rgb(" & Str(GetColor("offlinerow").r) & "," & Str(GetColor("offlinerow").g) & "," & Str(GetColor("offlinerow").b) & ")"
                    WebTextColor = "rgb(" & Str(GetColor("offlinetext").r) & "," & Str(GetColor("offlinetext").g) & "," & Str(GetColor("offlinetext").b) & ")"
                Else
                    If LatencyTrippedCount > 0 And LossTrippedCount > 0 Then
                        ' The combined colour starts from a latency gradient and a loss gradient,
                        ' each built from its own visual and tripped counts. These are then passed
                        ' to a further GetGradientColor call with 3 and 2. The same nested
                        ' expression is repeated for the grid and for each of r, g and b in the
                        ' web strings, so a change must be made in all of them to keep the page
                        ' and the grid matching.
                        DG.Rows(RowIndex).DefaultCellStyle.ForeColor = Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount), 3, 2)
                        DG.Rows(RowIndex).DefaultCellStyle.BackColor = Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount), 3, 2)
                        WebBackColor = "rgb(" & Str(Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount), 3, 2).r) & "," & Str(Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount), 3, 2).g) & "," & Str(Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount), 3, 2).b) & ")"
                        WebTextColor = "rgb(" & Str(Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount), 3, 2).r) & "," & Str(Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount), 3, 2).g) & "," & Str(Me.GetGradientColor(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount), Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount), 3, 2).b) & ")"
                    Else
                        If LatencyTrippedCount > 0 Then
                            ' Latency only: the row colour comes from GetGradientColor between the
                            ' latency1 and latency2 entries, given how many visual latency alerts
                            ' the host has and how many are tripped.
                            DG.Rows(RowIndex).DefaultCellStyle.ForeColor = Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount)
                            DG.Rows(RowIndex).DefaultCellStyle.BackColor = Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount)
                            WebBackColor = "rgb(" & Str(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount).r) & "," & Str(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount).g) & "," & Str(Me.GetGradientColor(GetColor("latency1row"), GetColor("latency2row"), LatencyVisualCount, LatencyTrippedCount).b) & ")"
                            WebTextColor = "rgb(" & Str(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount).r) & "," & Str(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount).g) & "," & Str(Me.GetGradientColor(GetColor("latency1text"), GetColor("latency2text"), LatencyVisualCount, LatencyTrippedCount).b) & ")"
                        Else
                            If LossTrippedCount > 0 Then
                                DG.Rows(RowIndex).DefaultCellStyle.ForeColor = Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount)
                                DG.Rows(RowIndex).DefaultCellStyle.BackColor = Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount)
                                WebBackColor = "rgb(" & Str(Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount).r) & "," & Str(Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount).g) & "," & Str(Me.GetGradientColor(GetColor("loss1row"), GetColor("loss2row"), LossVisualCount, LossTrippedCount).b) & ")"
                                WebTextColor = "rgb(" & Str(Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount).r) & "," & Str(Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount).g) & "," & Str(Me.GetGradientColor(GetColor("loss1text"), GetColor("loss2text"), LossVisualCount, LossTrippedCount).b) & ")"
                            Else
                                ' No tripped visuals: heartbeat rows are told apart from hosts by
                                ' name so they keep their own colours.
                                If PingTableRow("Name") <> "Primary Heartbeat" And PingTableRow("Name") <> "Secondary Heartbeat" Then
                                    DG.Rows(RowIndex).DefaultCellStyle.ForeColor = GetColor("normaltext")
                                    DG.Rows(RowIndex).DefaultCellStyle.BackColor = GetColor("normalrow")
                                    WebBackColor = "rgb(" & Str(GetColor("normalrow").r) & "," & Str(GetColor("normalrow").g) & "," & Str(GetColor("normalrow").b) & ")"
                                    WebTextColor = "rgb(" & Str(GetColor("normaltext").r) & "," & Str(GetColor("normaltext").g) & "," & Str(GetColor("normaltext").b) & ")"
                                Else
                                    DG.Rows(RowIndex).DefaultCellStyle.ForeColor = GetColor("heartbeattext")
                                    DG.Rows(RowIndex).DefaultCellStyle.BackColor = GetColor("heartbeatrow")
                                    WebBackColor = "rgb(" & Str(GetColor("heartbeatrow").r) & "," & Str(GetColor("heartbeatrow").g) & "," & Str(GetColor("heartbeatrow").b) & ")"
                                    WebTextColor = "rgb(" & Str(GetColor("heartbeattext").r) & "," & Str(GetColor("heartbeattext").g) & "," & Str(GetColor("heartbeattext").b) & ")"
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' While both heartbeats are down, heartbeat rows take the offline colours and all
                ' other rows the global-offline colours. None of these rows got new samples or
                ' alert checks this tick.
                If PingTableRow("Name") <> "Primary Heartbeat" And PingTableRow("Name") <> "Secondary Heartbeat" Then
                    DG.Rows(RowIndex).DefaultCellStyle.ForeColor = GetColor("heartbeatofflineglobaltext")
                    DG.Rows(RowIndex).DefaultCellStyle.BackColor = GetColor("heartbeatofflineglobalrow")
                    WebBackColor = "rgb(" & Str(GetColor("heartbeatofflineglobalrow").r) & "," & Str(GetColor("heartbeatofflineglobalrow").g) & "," & Str(GetColor("heartbeatofflineglobalrow").b) & ")"
                    WebTextColor = "rgb(" & Str(GetColor("heartbeatofflineglobaltext").r) & "," & Str(GetColor("heartbeatofflineglobaltext").g) & "," & Str(GetColor("heartbeatofflineglobaltext").b) & ")"
                Else
                    DG.Rows(RowIndex).DefaultCellStyle.ForeColor = GetColor("offlinetext")
                    DG.Rows(RowIndex).DefaultCellStyle.BackColor = GetColor("offlinerow")
                    WebBackColor = "rgb(" & Str(GetColor("offlinerow").r) & "," & Str(GetColor("offlinerow").g) & "," & Str(GetColor("offlinerow").b) & ")"
                    WebTextColor = "rgb(" & Str(GetColor("offlinetext").r) & "," & Str(GetColor("offlinetext").g) & "," & Str(GetColor("offlinetext").b) & ")"
                End If
            End If

            'Setup the HTML header formatting
            DG.GridColor = GetColor("grid")
            ' Row 0 of the grid is the header row; its colour and the grid colour are reapplied on
            ' every pass of the loop.
            DG.Rows(0).DefaultCellStyle.ForeColor = GetColor("header")

            'Setup the HTML Row Formatting
            WebMonitorStr = WebMonitorStr & "<tr style=" & ControlChars.Quote & "color:" & WebTextColor & ";background-color:" & WebBackColor & ControlChars.Quote & ">" & cr

            'Setup the HTML data elements
            If WebMonitorColumns(0) = True Then
                ' Data cells use the same WebMonitorColumns indices as the header row, so cell and
                ' header counts match. The values are the display strings written to PingTableRow
                ' above, or those left from an earlier tick if this host was skipped.
                WebMonitorStr += "<td align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">" & PingTableRow("Name") & "</td>" & cr
            End If

            If WebMonitorColumns(1) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">" & PingTableRow("Address") & "</td>" & cr
            End If

            If WebMonitorColumns(2) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">" & PingTableRow("IP") & "</td>" & cr
            End If

            If WebMonitorColumns(3) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Curr") & "</td>" & cr
            End If

            If WebMonitorColumns(4) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Avg") & "</td>" & cr
            End If

            If WebMonitorColumns(5) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Min") & "</td>" & cr
            End If

            If WebMonitorColumns(6) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Max") & "</td>" & cr
            End If

            If WebMonitorColumns(7) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Sent") & "</td>" & cr
            End If

            If WebMonitorColumns(8) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Reply") & "</td>" & cr
            End If

            If WebMonitorColumns(9) = True Then
                WebMonitorStr += "<td align=" & ControlChars.Quote & "right" & ControlChars.Quote & ">" & PingTableRow("Lost") & "</td>" & cr
            End If


            'Finish web status monitor row
            WebMonitorStr = WebMonitorStr & "</tr>" & cr


        Next

        ' The graph is an extra row spanning WebMonitorColumnCount columns that shows the image
        ' named by WebMonitorFileName at full table width.
        If WebMonitorGraph = True Then

            WebBackColor = "rgb(" & Str(GetColor("normalrow").r) & "," & Str(GetColor("normalrow").g) & "," & Str(GetColor("normalrow").b) & ")"

            WebMonitorStr = WebMonitorStr & "<tr style=" & ControlChars.Quote & "background-color:" & WebBackColor & ControlChars.Quote & ">"
            WebMonitorStr = WebMonitorStr & "<td colspan=" & Str(WebMonitorColumnCount) & ">" & "<img border=0 src=" & ControlChars.Quote & WebMonitorFileName & ControlChars.Quote & "width=" & ControlChars.Quote & "100%" & ControlChars.Quote & "></td></tr>" & cr

        End If

        'Setup the web monitor system information and features
        WebMonitorStr &= "</table><br>" & cr
        ' A second table holds the run details as label/value pairs, with white labels and yellow
        ' values, up to four cells per row.
        WebMonitorStr &= "<table bordercolor = " & ControlChars.Quote & "#323232" & ControlChars.Quote & "  Border =0 CELLSPACING=1 CELLPADDING=0 style=" & ControlChars.Quote & "font-family:'Segoe UI',Arial,Helvetica;font-size:11px;background-color:black" & ControlChars.Quote & ">" & cr

        'Setup timing info
        WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:white;background-color:black" & ControlChars.Quote & ">" & cr
        WebMonitorStr &= "<td width=90 align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">Last updated:</td>" & cr
        ' The invariant culture keeps the last-updated text in the fixed yyyy.MM.dd h:mm:ss tt
        ' layout regardless of the machine's regional settings.
        WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & " width=150 align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">" & Now().ToString("yyyy.MM.dd h:mm:ss tt", CultureInfo.InvariantCulture) & "</td><td width=115 align=" & ControlChars.Quote & "left" & ControlChars.Quote & ">Ping Interval:</td>" & cr
        WebMonitorStr &= "<td width=150 align=" & ControlChars.Quote & "left" & ControlChars.Quote & "style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & Str(PingInterval) & " ms</td>" & cr
        WebMonitorStr &= "</tr>" & cr


        WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:white;background-color:black" & ControlChars.Quote & ">" & cr
        WebMonitorStr &= "<td>Total Uptime:</td>" & cr
        WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & Str(Uptime.Days) & "days:" & Str(Uptime.Hours) & "hrs:" & Str(Uptime.Minutes) & "min:" & Str(Uptime.Seconds) & "sec</td><td>Averaging Period:</td>" & cr
        ' AvgSamplesMax is presented as the averaging period in seconds, which matches its use in
        ' the sample pruning above.
        WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & Str(AvgSamplesMax) & " seconds</td>" & cr
        WebMonitorStr &= "</tr>" & cr


        WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:white;background-color:black" & ControlChars.Quote & ">" & cr
        WebMonitorStr &= "<td>Total Pings Sent:</td>" & cr
        WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & Str(TotalPings) & "</td><td>Web Refresh Interval:</td>" & cr
        WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & Str(WebMonitorPageInterval) & " seconds</td>" & cr
        WebMonitorStr &= "</tr>" & cr

        WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:white;background-color:black" & ControlChars.Quote & ">" & cr
        WebMonitorStr &= "<td>Host Name:</td>" & cr
        WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & System.Environment.MachineName & "</td>" & cr


        'Insert the graph information field into web monitor if it is selected
        If DG.CurrentRow.Index > 0 And WebMonitorGraph = True Then
            PingTableRow = PingTable.Rows(DG.CurrentRow.Index)
            WebMonitorStr &= "<td>Graph Focus:</td>" & cr
            WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & PingTableRow("Name") & "</td>" & cr
            WebMonitorStr &= "</tr>" & cr
        Else
            WebMonitorStr &= "</tr>"
        End If

        ' LicenseRemaining is used only when a limit is set. A year of 1, the value of an unset
        ' Date, is treated as no expiry and shown as Never.
        Dim LicenseRemaining As TimeSpan = LicenseDateLimit - Now()
        If LicenseDateLimit.Year = 1 Then
            WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:white;background-color:black" & ControlChars.Quote & ">" & cr
            WebMonitorStr &= "<td>License Expires:</td>" & cr
            WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">Never</td></tr>" & cr
        Else
            WebMonitorStr &= "<tr style=" & ControlChars.Quote & "color:white;background-color:black" & ControlChars.Quote & ">" & cr
            WebMonitorStr &= "<td>License Expires:</td>" & cr
            WebMonitorStr &= "<td style=" & ControlChars.Quote & "color:yellow" & ControlChars.Quote & ">" & Str(LicenseRemaining.Days) & "days:" & Str(LicenseRemaining.Hours) & "hrs:" & Str(LicenseRemaining.Minutes) & "min:" & Str(LicenseRemaining.Seconds) & "sec</td></tr>" & cr
        End If
        WebMonitorStr &= "</table>"

        'Draw the Graph
        DrawGraph()

        'Compute if the time elapsed is long enough to do a web refresh
        WebExportElapsed = Now - WebMonitorLastExported
        ' Exports at most once per WebMonitorInterval seconds: with an interval of 10 and 12
        ' seconds since the last export, 10 <= 12 lets it run. While both heartbeats are down
        ' nothing is exported, so the published page keeps its last contents.
        WebExportSeconds = Int(WebExportElapsed.TotalSeconds)

        If WebMonitorInterval <= WebExportSeconds And WebMonitor = True Then
            If PrimaryHeartbeat = True Or SecondaryHeartbeat = True Then
                ' Strings are immutable, so the text handed to the export thread here is not
                ' changed by later appends to WebMonitorStr.
                WebMonitorOutputStr = WebMonitorStr
                ' The export runs on its own background thread at Highest priority, so the tick
                ' does not wait for it to finish.
                webmonitorExporterThread = New Thread(New ThreadStart(AddressOf WriteWebMonitor))

                Try
                    OutputErr("WriteWebMonitor Subroutine Begin: HTML and Graph")
                    With webmonitorExporterThread
                        .Name = "WebMonitor"
                        .Priority = ThreadPriority.Highest
                        .IsBackground = True
                        .Start()
                    End With
                Catch ex As Exception
                    OutputErr("PingTimer Subroutine WebExporter Thread Error: " & ex.Message)
                End Try

                ' The export time is stamped after the Try, so a thread that failed to start still
                ' waits a full interval before the next attempt.
                WebMonitorLastExported = Now
            End If
        End If

        'Check for license Expirations
        If LicenseDateLimit.Year <> 1 Then
            ' An unset limit (year 1) never expires. Once the limit has passed, the timer is
            ' stopped before the dialog opens, so no further ticks run while ShowDialog blocks
            ' here. Pinging stays stopped until something restarts PingTimer.
            LicenseExpiry = LicenseDateLimit - Now
            If LicenseExpiry.TotalSeconds < 0 Then
                PingTimer.Stop()
                If Not Options.Visible Then
                    ' The Options dialog opens on its license page. If Options is already showing,
                    ' only the timer stop takes effect.
                    Options.HTMLExportSettings.SelectedTab = Options.LicensePage
                    Options.ShowDialog()
                End If
            End If
        End If

    End Sub

End Class
