' Fills the Options form from the machines XML settings file and then adjusts the web monitor
' controls to match the loaded upload method. GetOptions first lists every machine name from
' Main.PingTable, except row 0, in the default-graph combo box. It then streams the XML and sets
' the matching control or form field for each recognised element name. Next it checks that the
' stored default graph is still a listed machine, and last it calls ChangeWebMonitorUploadMethod.
' That call must come after the read, because it copies the WebMonitorFilePath or
' WebMonitorFTPServer field filled during the read into the one shared path box.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.XML
Imports System.Object
Imports System.Decimal
Imports System.Math
Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Settings that are missing from the XML leave their controls unchanged, and unknown element
    ''' names are ignored. If an element appears more than once, the last occurrence wins, because
    ''' each match simply overwrites the control.
    ''' </summary>
    Private Sub GetOptions()
        Dim DefaultGraphExists As Boolean
        Dim WebMonitorUploadMethod As String = ""

        ' LoadingData stays True for the whole XML read and is set back to False before the
        ' default-graph check and the upload-method switch run.
        LoadingData = True

        'retrieves the machine names and add them to the machine selection box
        Dim Counter As Integer
        ' Clearing the list first means reopening the form does not add the machine names twice.
        ' The combo's Text is not cleared here, so a previous value can survive until the XML or
        ' the fallback below replaces it.
        ComboDefaultGraph.Items.Clear()
        ' The loop starts at index 1, so row 0 of PingTable is never offered. With zero or one
        ' row, the upper bound is below 1 and the body does not run. Main.PingTableRow is a shared
        ' member that is overwritten on each pass.
        For Counter = 1 To Main.PingTable.Rows.Count - 1 Step 1
            Main.PingTableRow = Main.PingTable.Rows(Counter)
            ComboDefaultGraph.Items.Add(Main.PingTableRow.Item("Name"))
        Next

        'Read From the XML document
        Using reader As XmlReader = XmlReader.Create(Main.machinesXMLPath)
            ' Read visits every node in document order, and Select Case matches on the node's
            ' local name. ReadString then takes that element's text content.
            Do While reader.Read()
                Select Case reader.Name
                    Case "tableaddress"
                        ' Only the exact lowercase text "true" checks the box. "True", "1", empty
                        ' text or anything else unchecks it. The same rule holds for every
                        ' checkbox setting below.
                        If reader.ReadString = "true" Then
                            CheckAddress.Checked = True
                        Else
                            CheckAddress.Checked = False
                        End If
                    Case "tableip"
                        If reader.ReadString = "true" Then
                            CheckIP.Checked = True
                        Else
                            CheckIP.Checked = False
                        End If
                    Case "tableavg"
                        If reader.ReadString = "true" Then
                            CheckAvg.Checked = True
                        Else
                            CheckAvg.Checked = False
                        End If
                    Case "tablemin"
                        If reader.ReadString = "true" Then
                            CheckMin.Checked = True
                        Else
                            CheckMin.Checked = False
                        End If
                    Case "tablemax"
                        If reader.ReadString = "true" Then
                            CheckMax.Checked = True
                        Else
                            CheckMax.Checked = False
                        End If
                    Case "tablesent"
                        If reader.ReadString = "true" Then
                            CheckSent.Checked = True
                        Else
                            CheckSent.Checked = False
                        End If
                    Case "tablereply"
                        If reader.ReadString = "true" Then
                            CheckReply.Checked = True
                        Else
                            CheckReply.Checked = False
                        End If
                    Case "tablelost"
                        If reader.ReadString = "true" Then
                            CheckLost.Checked = True
                        Else
                            CheckLost.Checked = False
                        End If
                    Case "offlinealertsound"
                        If reader.ReadString = "true" Then
                            ChkOfflineAlertSound.Checked = True
                        Else
                            ChkOfflineAlertSound.Checked = False
                        End If
                    Case "onlinealertsound"
                        If reader.ReadString = "true" Then
                            ChkOnlineAlertSound.Checked = True
                        Else
                            ChkOnlineAlertSound.Checked = False
                        End If
                    Case "offlinealertemail"
                        If reader.ReadString = "true" Then
                            ChkOfflineAlertEmail.Checked = True
                        Else
                            ChkOfflineAlertEmail.Checked = False
                        End If
                    Case "onlinealertemail"
                        If reader.ReadString = "true" Then
                            ChkOnlineAlertEmail.Checked = True
                        Else
                            ChkOnlineAlertEmail.Checked = False
                        End If
                    Case "latencyalertsound"
                        If reader.ReadString = "true" Then
                            CheckLatencyAlertSound.Checked = True
                        Else
                            CheckLatencyAlertSound.Checked = False
                        End If
                    Case "latencyalertoksound"
                        If reader.ReadString = "true" Then
                            CheckLatencyAlertOKSound.Checked = True
                        Else
                            CheckLatencyAlertOKSound.Checked = False
                        End If
                    Case "latencyalertemail"
                        If reader.ReadString = "true" Then
                            CheckLatencyAlertEmail.Checked = True
                        Else
                            CheckLatencyAlertEmail.Checked = False
                        End If
                    Case "latencyalertokemail"
                        If reader.ReadString = "true" Then
                            CheckLatencyAlertOKEmail.Checked = True
                        Else
                            CheckLatencyAlertOKEmail.Checked = False
                        End If
                    Case "lossalertsound"
                        If reader.ReadString = "true" Then
                            CheckLossAlertSound.Checked = True
                        Else
                            CheckLossAlertSound.Checked = False
                        End If
                    Case "lossalertoksound"
                        If reader.ReadString = "true" Then
                            CheckLossAlertOKSound.Checked = True
                        Else
                            CheckLossAlertOKSound.Checked = False
                        End If
                    Case "lossalertemail"
                        If reader.ReadString = "true" Then
                            CheckLossAlertEmail.Checked = True
                        Else
                            CheckLossAlertEmail.Checked = False
                        End If
                    Case "lossalertokemail"
                        If reader.ReadString = "true" Then
                            CheckLossAlertOKEmail.Checked = True
                        Else
                            CheckLossAlertOKEmail.Checked = False
                        End If
                    Case "deviationmode"
                        If reader.ReadString = "true" Then
                            CheckDeviationMode.Checked = True
                        Else
                            CheckDeviationMode.Checked = False
                        End If
                    Case "showgraph"
                        If reader.ReadString = "true" Then
                            CheckShowGraph.Checked = True
                        Else
                            CheckShowGraph.Checked = False
                        End If
                    Case "webmonitor"
                        If reader.ReadString = "true" Then
                            CheckWebMonitor.Checked = True
                        Else
                            CheckWebMonitor.Checked = False
                        End If
                    Case "minimizetotray"
                        If reader.ReadString = "true" Then
                            CheckMinimizeToTray.Checked = True
                        Else
                            CheckMinimizeToTray.Checked = False
                        End If
                    Case "balloonalerts"
                        If reader.ReadString = "true" Then
                            CheckBalloonAlerts.Checked = True
                        Else
                            CheckBalloonAlerts.Checked = False
                        End If
                    ' The text box keeps the raw stored value, while the slider moves in steps of
                    ' 250. A value below 250 pins the slider to its Minimum, and a value above
                    ' 10000 pins it to its Maximum. Int converts the string to a number and floors
                    ' it, so text that is not numeric throws here and stops the load.
                    Case "pinginterval"
                        PingInterval.Text = reader.ReadString
                        If Int(PingInterval.Text) < 250 Then
                            PingIntervalBar.Value = PingIntervalBar.Minimum
                        ElseIf Int(PingInterval.Text) > 10000 Then
                            PingIntervalBar.Value = PingIntervalBar.Maximum
                        Else
                            ' Example: 1000 gives 1000/250 = 4 and Value 4. 1100 gives 4.4, which
                            ' becomes 4 when assigned to the integer Value. 10000 gives 40.
                            PingIntervalBar.Value = Math.Round(Int(PingInterval.Text) / 250, 1)
                        End If
                    Case "averagingperiod"
                        AveragingPeriod.Text = reader.ReadString
                    Case "webmonitorinterval"
                        TextWebMonitorInterval.Text = reader.ReadString
                    Case "webmonitorpageinterval"
                        TextWebMonitorPageInterval.Text = reader.ReadString
                    Case "webmonitorfilepath"
                        ' The file path goes into a field rather than a control, because the file
                        ' path and the FTP server share TextWebMonitorPath.
                        ' ChangeWebMonitorUploadMethod decides which of the two is shown.
                        WebMonitorFilePath = reader.ReadString
                    Case "webmonitorgraph"
                        If reader.ReadString = "true" Then
                            ChkWebMonitorGraph.Checked = True
                        Else
                            ChkWebMonitorGraph.Checked = False
                        End If
                    Case "webmonitorgraphheight"
                        TextWebMonitorGraphHeight.Text = reader.ReadString
                    Case "defaultgraph"
                        ' Setting Text does not check the value against the list. The name is
                        ' validated only after the read finishes.
                        ComboDefaultGraph.Text = reader.ReadString
                    Case "startminimized"
                        If reader.ReadString = "true" Then
                            CheckStartMinimized.Checked = True
                        Else
                            CheckStartMinimized.Checked = False
                        End If
                    Case "startwithwindows"
                        If reader.ReadString = "true" Then
                            CheckStartWithWindows.Checked = True
                        Else
                            CheckStartWithWindows.Checked = False
                        End If
                    Case "startasservice"
                        If reader.ReadString = "true" Then
                            CheckStartAsService.Checked = True
                        Else
                            CheckStartAsService.Checked = False
                        End If
                    Case "webmonitoruploadmethod"
                        ' The stored value is lowercase, but the combo uses the capitalised
                        ' display text. ChangeWebMonitorUploadMethod compares against that display
                        ' text. Any value other than "file" or "ftp" leaves the combo's current
                        ' text untouched.
                        WebMonitorUploadMethod = reader.ReadString
                        If WebMonitorUploadMethod = "file" Then
                            ComboWebMonitorUploadMethod.Text = "File"
                        ElseIf WebMonitorUploadMethod = "ftp" Then
                            ComboWebMonitorUploadMethod.Text = "FTP"
                        End If
                    Case "webmonitorftpserver"
                        ' Like the file path, the server name is held in a field until
                        ' ChangeWebMonitorUploadMethod copies it into the shared path box.
                        WebMonitorFTPServer = reader.ReadString
                    Case "webmonitorftpport"
                        TextFTPPort.Text = reader.ReadString
                    Case "webmonitorftpusername"
                        ' The user name and password are stored in a form that Main.Decrypt turns
                        ' back into plain text before it is shown in the boxes.
                        TextFTPUserName.Text = Main.Decrypt(reader.ReadString)
                    Case "webmonitorftppassword"
                        TextFTPPassword.Text = Main.Decrypt(reader.ReadString)
                    Case "webmonitorftpfilepath"
                        TextFTPDestination.Text = reader.ReadString
                    Case "graphtype"
                        ' Graph type and line thickness are copied as raw text and not checked
                        ' here.
                        ComboGraphType.Text = reader.ReadString
                    Case "graphlinethickness"
                        TextGraphLineThickness.Text = reader.ReadString
                    Case "graphlatencylimits"
                        If reader.ReadString = "true" Then
                            CheckGraphLatencyLimits.Checked = True
                        Else
                            CheckGraphLatencyLimits.Checked = False
                        End If
                    Case "graphmachineaverage"
                        If reader.ReadString = "true" Then
                            CheckGraphMachineAverage.Checked = True
                        Else
                            CheckGraphMachineAverage.Checked = False
                        End If
                    Case "graphmachinemovingaverage"
                        If reader.ReadString = "true" Then
                            CheckGraphMachineMovingAverage.Checked = True
                        Else
                            CheckGraphMachineMovingAverage.Checked = False
                        End If
                    Case "graphdeviationaverage"
                        If reader.ReadString = "true" Then
                            CheckGraphDeviationAverage.Checked = True
                        Else
                            CheckGraphDeviationAverage.Checked = False
                        End If
                    Case "graphdeviationmovingaverage"
                        If reader.ReadString = "true" Then
                            CheckGraphDeviationMovingAverage.Checked = True
                        Else
                            CheckGraphDeviationMovingAverage.Checked = False
                        End If
                    Case "webtableaddress"
                        If reader.ReadString = "true" Then
                            CheckWebTableAddress.Checked = True
                        Else
                            CheckWebTableAddress.Checked = False
                        End If
                    Case "webtableip"
                        If reader.ReadString = "true" Then
                            CheckWebTableIP.Checked = True
                        Else
                            CheckWebTableIP.Checked = False
                        End If
                    Case "webtableavg"
                        If reader.ReadString = "true" Then
                            CheckWebTableAvg.Checked = True
                        Else
                            CheckWebTableAvg.Checked = False
                        End If
                    Case "webtablemin"
                        If reader.ReadString = "true" Then
                            CheckWebTableMin.Checked = True
                        Else
                            CheckWebTableMin.Checked = False
                        End If
                    Case "webtablemax"
                        If reader.ReadString = "true" Then
                            CheckWebTableMax.Checked = True
                        Else
                            CheckWebTableMax.Checked = False
                        End If
                    Case "webtablesent"
                        If reader.ReadString = "true" Then
                            CheckWebTableSent.Checked = True
                        Else
                            CheckWebTableSent.Checked = False
                        End If
                    Case "webtablereply"
                        If reader.ReadString = "true" Then
                            CheckWebTableReply.Checked = True
                        Else
                            CheckWebTableReply.Checked = False
                        End If
                    Case "webtablelost"
                        If reader.ReadString = "true" Then
                            CheckWebTableLost.Checked = True
                        Else
                            CheckWebTableLost.Checked = False
                        End If
                    Case "autoupdate"
                        If reader.ReadString = "true" Then
                            CheckUpdatesAuto.Checked = True
                        Else
                            CheckUpdatesAuto.Checked = False
                        End If
                End Select
            Loop
            ' End Using also disposes the reader, including when a conversion such as the ping
            ' interval one throws partway through the file.
            reader.Close()
        End Using

        ' From here on, changes to the controls happen after loading has finished.
        LoadingData = False

        'selects default graph item from list
        DefaultGraphExists = False

        ' This second pass uses the same row range as the fill loop, starting at row 1. It sets
        ' the flag on a match but keeps scanning the remaining rows. The comparison is between the
        ' combo text and each row's Name value.
        For Counter = 1 To Main.PingTable.Rows.Count - 1 Step 1
            Main.PingTableRow = Main.PingTable.Rows(Counter)
            If Me.ComboDefaultGraph.Text = Main.PingTableRow.Item("Name") Then
                DefaultGraphExists = True
            End If
        Next
        ' If the stored default graph is empty or names a machine not in the list, the combo text
        ' is replaced with "Primary Heartbeat".
        If DefaultGraphExists = False Then
            Me.ComboDefaultGraph.Text = "Primary Heartbeat"
        End If

        ' This runs last so the shared path box receives the WebMonitorFilePath or
        ' WebMonitorFTPServer value that was just loaded.
        ChangeWebMonitorUploadMethod()
    End Sub

    ''' <summary>
    ''' Sets the visibility of FTP and file path options
    ''' </summary>
    Private Sub ChangeWebMonitorUploadMethod()
        ' Only the exact texts "File" and "FTP" are handled, which are the values GetOptions
        ' writes. Any other text leaves visibility and the path box as they were.
        If Me.ComboWebMonitorUploadMethod.Text = "File" Then
            TextFTPPort.Visible = False
            TextFTPUserName.Visible = False
            TextFTPPassword.Visible = False
            TextFTPDestination.Visible = False
            LabelFTPPort.Visible = False
            LabelFTPPassword.Visible = False
            LabelFTPUserName.Visible = False
            LabelFTPDestination.Visible = False
            ' In file mode the browse button appears and the FTP port, user name, password and
            ' destination controls, with their labels, are hidden.
            ButtonHTMLFilePath.Visible = True
            ' The shared path box shows the file path field, and its label is renamed to match.
            ' Whatever was typed in the box for the other mode is overwritten, not saved back to a
            ' field.
            TextWebMonitorPath.Text = WebMonitorFilePath
            LabelWebMonitorPath.Text = "File Path:"
        ElseIf Me.ComboWebMonitorUploadMethod.Text = "FTP" Then
            TextFTPPort.Visible = True
            TextFTPUserName.Visible = True
            TextFTPPassword.Visible = True
            TextFTPDestination.Visible = True
            LabelFTPPort.Visible = True
            LabelFTPPassword.Visible = True
            LabelFTPUserName.Visible = True
            LabelFTPDestination.Visible = True
            ' In FTP mode the browse button is hidden, because the shared box now holds a server
            ' name rather than a local path.
            ButtonHTMLFilePath.Visible = False
            ' The shared path box shows the FTP server field, and its label says so.
            TextWebMonitorPath.Text = WebMonitorFTPServer
            LabelWebMonitorPath.Text = "FTP Server:"
        End If
    End Sub

End Class
