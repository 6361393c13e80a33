' Edits to this part of the Options form are written to the XML settings file at
' Main.machinesXMLPath, and the email alert templates are loaded and saved there too. Control
' handlers save only when their control has focus, so values set by code do not trigger a save.
' Checkboxes and numeric boxes go through OptionChange, which applies the pairing and numeric
' rules and then rewrites each setting element before redrawing Main's grid; mail-server boxes go
' to SaveEmailServers instead. GetEmailTemplates and SaveTemplate share one naming scheme, a
' prefix plus "emailsubject" or "emailbody", so whatever one writes the other reads back. The same
' file is also exported and imported here, and buttons lead to the log and row-colour forms.
Imports System, System.Collections, System.ComponentModel, System.Data, System.Drawing, System.Text, System.Windows.Forms, System.Xml, System.Security.Cryptography, System.Net.Mail, System.Drawing.Printing, System.IO, System.Diagnostics, System.Reflection, Microsoft.Win32


Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the subject and body boxes for whichever template is chosen in Template, and shows
    ''' only the placeholder labels that apply to it. The whole settings file is streamed with an
    ''' XmlReader. Every known template element is read, but only the pair that matches the
    ''' selection is decrypted into the boxes. If an element is absent, its box stays empty. If an
    ''' element appears twice, the later one wins.
    ''' </summary>
    Private Sub GetEmailTemplates()
        ' All six placeholder labels start hidden, so a template name that no Case matches ends up
        ' with none of them shown.
        latencylabel.Visible = False
        latencylabeldescr.Visible = False
        LabelTimeLimit.Visible = False
        LabelTimeLimitDescr.Visible = False
        PacketLossLabel.Visible = False
        PacketLossLabelDescr.Visible = False

        Select Case Template.Text
            Case "Offline"
                LabelTimeLimit.Visible = True
                LabelTimeLimitDescr.Visible = True
            ' The Online template shows no extra placeholder labels.
            Case "Online"
            Case "Latency Over Threshold"
                latencylabel.Visible = True
                latencylabeldescr.Visible = True
                LabelTimeLimit.Visible = True
                LabelTimeLimitDescr.Visible = True
            Case "Latency Under Threshold"
                latencylabel.Visible = True
                latencylabeldescr.Visible = True
            Case "Loss Over Threshold"
                PacketLossLabel.Visible = True
                PacketLossLabelDescr.Visible = True
            Case "Loss Under Threshold"
                PacketLossLabel.Visible = True
                PacketLossLabelDescr.Visible = True
        End Select
        ' The boxes are cleared before reading, so a template with no stored text shows as blank
        ' rather than keeping the text of the template chosen before.
        TxtEmailSubject.Text = ""
        TxtEmailBody.Text = ""
        Dim StoredText As String = ""
        Using reader1 As XmlReader = XmlReader.Create(Main.machinesXMLPath)
            Do While reader1.Read()
                ' reader.Name is checked on every node the reader visits. ReadString then moves
                ' past the element's text, which is why each matching branch reads the value
                ' before testing the selection.
                Select Case reader1.Name
                    Case "offlineemailsubject"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Offline" Then TxtEmailSubject.Text = Main.Decrypt(StoredText)
                    Case "offlineemailbody"
                        StoredText = reader1.ReadString()
                        ' Bodies are decrypted and then passed through ParseStringIn, the
                        ' counterpart of the ParseStringOut step that SaveTemplate applies before
                        ' encrypting. Subjects skip that step in both directions.
                        If Template.Text = "Offline" Then TxtEmailBody.Text = ParseStringIn(Main.Decrypt(StoredText))
                    Case "onlineemailsubject"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Online" Then TxtEmailSubject.Text = Main.Decrypt(StoredText)
                    Case "onlineemailbody"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Online" Then TxtEmailBody.Text = ParseStringIn(Main.Decrypt(StoredText))
                    Case "latencyemailsubject"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Latency Over Threshold" Then TxtEmailSubject.Text = Main.Decrypt(StoredText)
                    Case "latencyemailbody"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Latency Over Threshold" Then TxtEmailBody.Text = ParseStringIn(Main.Decrypt(StoredText))
                    Case "latencyokemailsubject"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Latency Under Threshold" Then TxtEmailSubject.Text = Main.Decrypt(StoredText)
                    Case "latencyokemailbody"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Latency Under Threshold" Then TxtEmailBody.Text = ParseStringIn(Main.Decrypt(StoredText))
                    Case "lossemailsubject"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Loss Over Threshold" Then TxtEmailSubject.Text = Main.Decrypt(StoredText)
                    Case "lossemailbody"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Loss Over Threshold" Then TxtEmailBody.Text = ParseStringIn(Main.Decrypt(StoredText))
                    Case "lossokemailsubject"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Loss Under Threshold" Then TxtEmailSubject.Text = Main.Decrypt(StoredText)
                    Case "lossokemailbody"
                        StoredText = reader1.ReadString()
                        If Template.Text = "Loss Under Threshold" Then TxtEmailBody.Text = ParseStringIn(Main.Decrypt(StoredText))
                End Select
            Loop
        End Using
    End Sub
    'Save when changing options
    Public Sub OptionChange()
        ' Every element selected below must already exist in the settings file. If one is missing,
        ' or any other error occurs, the Catch ends the routine before Save, so none of this
        ' round's changes reach the file, and tells the user.
        Try
            ' LoadingData is checked so that nothing is written back while the form is being
            ' filled from the file.
            If LoadingData = False Then
                'on and sound + email stuff
                If ChkOnlineAlertSound.Checked = True And ChkOfflineAlertSound.Checked = False Then ChkOnlineAlertSound.Checked = False
                If ChkOnlineAlertEmail.Checked = True And ChkOfflineAlertEmail.Checked = False Then ChkOnlineAlertEmail.Checked = False
                If CheckLatencyAlertOKSound.Checked = True And CheckLatencyAlertSound.Checked = False Then CheckLatencyAlertOKSound.Checked = False
                If CheckLatencyAlertOKEmail.Checked = True And CheckLatencyAlertEmail.Checked = False Then CheckLatencyAlertOKEmail.Checked = False
                If CheckLossAlertOKSound.Checked = True And CheckLossAlertSound.Checked = False Then CheckLossAlertOKSound.Checked = False
                If CheckLossAlertOKEmail.Checked = True And CheckLossAlertEmail.Checked = False Then CheckLossAlertOKEmail.Checked = False

                ' Both boxes hold text that is read as numbers here, an empty box as 0. A value under
                ' 1 is reset to 1, selected so that the next key typed replaces it, and the routine
                ' returns without saving. When the user is typing in this box, resetting it fires
                ' its TextChanged handler again, and that pass saves with the corrected value.
                If Val(AveragingPeriod.Text) < 1 Or AveragingPeriod.Text Is Nothing Then
                    AveragingPeriod.Text = 1 'default averaging period
                    AveragingPeriod.SelectAll()
                    Exit Sub
                End If
                ' PingInterval is in milliseconds and AveragingPeriod in seconds, so the interval
                ' is divided by 1000 before comparing. For example, an interval of 2500 with a
                ' period of 2 gives 2.5 > 2, so the interval is reset to 500 and nothing is saved.
                ' With the smallest allowed period of 1, the default 500 gives 0.5 and passes.
                If Val(PingInterval.Text) < 1 Or Val(PingInterval.Text) / 1000 > Val(AveragingPeriod.Text) Or PingInterval.Text Is Nothing Then
                    PingInterval.Text = 500 'default ping interval
                    PingInterval.SelectAll()
                    Exit Sub
                End If

                Dim xDoc As New XmlDocument
                Dim xElemRoot As XmlNode 'element
                ' With no resolver, the document does not fetch external DTDs or entities while
                ' loading.
                xDoc.XmlResolver = Nothing
                xDoc.Load(Main.machinesXMLPath)
                xElemRoot = xDoc.SelectSingleNode("/clients/deviationmode")
                ' Booleans are stored as lowercase "true" or "false", because Boolean.ToString
                ' gives "True" or "False".
                xElemRoot.InnerText = CheckDeviationMode.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tableaddress")
                xElemRoot.InnerText = CheckAddress.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tableip")
                xElemRoot.InnerText = CheckIP.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tableavg")
                xElemRoot.InnerText = CheckAvg.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tablemin")
                xElemRoot.InnerText = CheckMin.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tablemax")
                xElemRoot.InnerText = CheckMax.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tablesent")
                xElemRoot.InnerText = CheckSent.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tablereply")
                xElemRoot.InnerText = CheckReply.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/tablelost")
                xElemRoot.InnerText = CheckLost.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/offlinealertsound")
                xElemRoot.InnerText = ChkOfflineAlertSound.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/onlinealertsound")
                xElemRoot.InnerText = ChkOnlineAlertSound.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/offlinealertemail")
                xElemRoot.InnerText = ChkOfflineAlertEmail.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/onlinealertemail")
                xElemRoot.InnerText = ChkOnlineAlertEmail.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/latencyalertsound")
                xElemRoot.InnerText = CheckLatencyAlertSound.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/latencyalertoksound")
                xElemRoot.InnerText = CheckLatencyAlertOKSound.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/latencyalertemail")
                xElemRoot.InnerText = CheckLatencyAlertEmail.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/latencyalertokemail")
                xElemRoot.InnerText = CheckLatencyAlertOKEmail.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/lossalertsound")
                xElemRoot.InnerText = CheckLossAlertSound.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/lossalertoksound")
                xElemRoot.InnerText = CheckLossAlertOKSound.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/lossalertemail")
                xElemRoot.InnerText = CheckLossAlertEmail.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/lossalertokemail")
                xElemRoot.InnerText = CheckLossAlertOKEmail.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/showgraph")
                xElemRoot.InnerText = CheckShowGraph.Checked.ToString.ToLower

                xElemRoot = xDoc.SelectSingleNode("/clients/pinginterval")
                ' Numeric boxes are stored as the raw text typed, with no conversion, so the file
                ' keeps exactly what the box shows.
                xElemRoot.InnerText = PingInterval.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/averagingperiod")
                xElemRoot.InnerText = AveragingPeriod.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitor")
                xElemRoot.InnerText = CheckWebMonitor.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorinterval")
                xElemRoot.InnerText = TextWebMonitorInterval.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorpageinterval")
                xElemRoot.InnerText = TextWebMonitorPageInterval.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/minimizetotray")
                xElemRoot.InnerText = CheckMinimizeToTray.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/balloonalerts")
                xElemRoot.InnerText = CheckBalloonAlerts.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorgraphheight")
                xElemRoot.InnerText = TextWebMonitorGraphHeight.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorgraph")
                xElemRoot.InnerText = ChkWebMonitorGraph.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/defaultgraph")
                xElemRoot.InnerText = ComboDefaultGraph.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/startminimized")
                xElemRoot.InnerText = CheckStartMinimized.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/startwithwindows")
                xElemRoot.InnerText = CheckStartWithWindows.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/startasservice")
                xElemRoot.InnerText = CheckStartAsService.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitoruploadmethod")
                ' The method is stored in lower case, but the two tests below compare the combo's
                ' own text, "File" or "FTP", in its displayed case.
                xElemRoot.InnerText = ComboWebMonitorUploadMethod.Text.ToLower

                ' TextWebMonitorPath serves as both the local file path and the FTP server. Only
                ' the element for the chosen method is updated, so the other method's stored value
                ' is kept.
                If ComboWebMonitorUploadMethod.Text = "File" Then
                    xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorfilepath")
                    xElemRoot.InnerText = TextWebMonitorPath.Text
                    ' The form-level field is updated along with the file, so the new destination
                    ' is visible without reloading the settings.
                    WebMonitorFilePath = TextWebMonitorPath.Text
                End If
                If ComboWebMonitorUploadMethod.Text = "FTP" Then
                    xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorftpserver")
                    xElemRoot.InnerText = TextWebMonitorPath.Text
                    WebMonitorFTPServer = TextWebMonitorPath.Text
                End If

                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorftpport")
                xElemRoot.InnerText = TextFTPPort.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorftpusername")
                ' The FTP user name and password pass through Main.Encrypt, and so are written as
                ' encrypted text rather than as typed.
                xElemRoot.InnerText = Main.Encrypt(TextFTPUserName.Text)
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorftppassword")
                xElemRoot.InnerText = Main.Encrypt(TextFTPPassword.Text)
                xElemRoot = xDoc.SelectSingleNode("/clients/webmonitorftpfilepath")
                xElemRoot.InnerText = TextFTPDestination.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/graphtype")
                xElemRoot.InnerText = ComboGraphType.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/graphlinethickness")
                xElemRoot.InnerText = TextGraphLineThickness.Text
                xElemRoot = xDoc.SelectSingleNode("/clients/graphlatencylimits")
                xElemRoot.InnerText = CheckGraphLatencyLimits.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/graphmachineaverage")
                xElemRoot.InnerText = CheckGraphMachineAverage.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/graphmachinemovingaverage")
                xElemRoot.InnerText = CheckGraphMachineMovingAverage.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/graphdeviationaverage")
                xElemRoot.InnerText = CheckGraphDeviationAverage.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/graphdeviationmovingaverage")
                xElemRoot.InnerText = CheckGraphDeviationMovingAverage.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtableaddress")
                xElemRoot.InnerText = CheckWebTableAddress.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtableip")
                xElemRoot.InnerText = CheckWebTableIP.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtableavg")
                xElemRoot.InnerText = CheckWebTableAvg.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtablemin")
                xElemRoot.InnerText = CheckWebTableMin.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtablemax")
                xElemRoot.InnerText = CheckWebTableMax.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtablesent")
                xElemRoot.InnerText = CheckWebTableSent.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtablereply")
                xElemRoot.InnerText = CheckWebTableReply.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/webtablelost")
                xElemRoot.InnerText = CheckWebTableLost.Checked.ToString.ToLower
                xElemRoot = xDoc.SelectSingleNode("/clients/autoupdate")
                xElemRoot.InnerText = CheckUpdatesAuto.Checked.ToString.ToLower

                ' Save happens only after every element has been set, so any node lookup that
                ' fails stops the routine before this point.
                xDoc.Save(Main.machinesXMLPath)

                ' The main table is redrawn so that column choices such as tableavg or tablelost
                ' take effect at once.
                Main.DrawDataGrid()
            End If
        Catch ex As Exception
            MessageBox.Show("The options could not be saved: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Focused test separates a user click from a code change, such as GetOptions loading
    ''' values or OptionChange unchecking a dependent box. The same pattern guards each handler
    ''' below.
    ''' </summary>
    Private Sub CheckAvg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAvg.CheckedChanged
        If CheckAvg.Focused Then OptionChange()
    End Sub

    Private Sub CheckMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMin.CheckedChanged
        If CheckMin.Focused Then OptionChange()
    End Sub

    Private Sub CheckMax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMax.CheckedChanged
        If CheckMax.Focused Then OptionChange()
    End Sub

    Private Sub CheckSent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSent.CheckedChanged
        If CheckSent.Focused Then OptionChange()
    End Sub

    Private Sub CheckReply_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckReply.CheckedChanged
        If CheckReply.Focused Then OptionChange()
    End Sub

    Private Sub CheckLost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLost.CheckedChanged
        If CheckLost.Focused Then OptionChange()
    End Sub

    Private Sub ChkOfflineAlertSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOfflineAlertSound.CheckedChanged
        If ChkOfflineAlertSound.Focused Then OptionChange()
    End Sub
    Private Sub ChkOfflineAlertEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOfflineAlertEmail.CheckedChanged
        If ChkOfflineAlertEmail.Focused Then OptionChange()

    End Sub

    Private Sub PingInterval_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PingInterval.KeyPress
        ' Backspace is allowed, and otherwise only the digits 0 to 9 (48 to 57) are
        ' accepted from the keyboard.
        If e.KeyChar = ControlChars.Back Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True Else e.Handled = False
    End Sub

    Private Sub PingInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingInterval.TextChanged
        If PingInterval.Focused Then OptionChange()
    End Sub

    ''' <summary>
    ''' Each step of the bar is 250 ms, so a bar value of 4 sets 1000. Str puts a leading space
    ''' before non-negative numbers, and Val ignores that space in OptionChange's checks.
    ''' </summary>
    Private Sub PingIntervalBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingIntervalBar.Scroll
        If PingIntervalBar.Focused Then
            ' Setting the text fires PingInterval_TextChanged, but the bar has focus rather than
            ' the box, so that handler does not save. The save comes from the explicit call below.
            PingInterval.Text = Str(PingIntervalBar.Value * 250)
            OptionChange()

        End If
    End Sub

    ''' <summary>
    ''' The mail-server boxes are saved through SaveEmailServers rather than OptionChange, each time
    ''' a focused box changes.
    ''' </summary>
    Private Sub emailServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emailServer.TextChanged
        If emailServer.Focused Then SaveEmailServers()
    End Sub

    ''' <summary>
    ''' This is the same keyboard digit filter used for PingInterval. It checks typed keys only, not
    ''' text set by code.
    ''' </summary>
    Private Sub emailPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles emailPort.KeyPress
        If e.KeyChar = ControlChars.Back Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True Else e.Handled = False
    End Sub

    Private Sub emailPort_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emailPort.TextChanged
        If emailPort.Focused Then SaveEmailServers()
    End Sub

    Private Sub EmailUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailUsername.TextChanged
        If EmailUsername.Focused Then SaveEmailServers()
    End Sub

    Private Sub emailPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emailPassword.TextChanged
        If emailPassword.Focused Then SaveEmailServers()
    End Sub

    Private Sub EmailFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailFrom.TextChanged
        If EmailFrom.Focused Then SaveEmailServers()
    End Sub

    Private Sub EmailTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailTo.TextChanged
        If EmailTo.Focused Then SaveEmailServers()
    End Sub

    Private Sub CheckLatencyAlertSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLatencyAlertSound.CheckedChanged
        If CheckLatencyAlertSound.Focused Then OptionChange()
    End Sub

    Private Sub CheckLatencyAlertEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLatencyAlertEmail.CheckedChanged
        If CheckLatencyAlertEmail.Focused Then OptionChange()
    End Sub

    Private Sub AveragingPeriod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AveragingPeriod.KeyPress
        If e.KeyChar = ControlChars.Back Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True Else e.Handled = False
    End Sub

    Private Sub AveragingPeriod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AveragingPeriod.TextChanged
        If AveragingPeriod.Focused = True Then OptionChange()
    End Sub

    Private Sub ChkOnlineAlertSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOnlineAlertSound.CheckedChanged
        If ChkOnlineAlertSound.Focused = True Then OptionChange()
    End Sub

    Private Sub ChkOnlineAlertEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOnlineAlertEmail.CheckedChanged
        If ChkOnlineAlertEmail.Focused = True Then OptionChange()
    End Sub

    Private Sub CheckLatencyAlertOKSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLatencyAlertOKSound.CheckedChanged
        If CheckLatencyAlertOKSound.Focused = True Then OptionChange()
    End Sub

    Private Sub CheckLatencyAlertOKEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLatencyAlertOKEmail.CheckedChanged
        If CheckLatencyAlertOKEmail.Focused = True Then OptionChange()
    End Sub

    Private Sub CheckLossAlertOKSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLossAlertOKSound.CheckedChanged
        If CheckLossAlertOKSound.Focused = True Then OptionChange()
    End Sub

    Private Sub CheckLossAlertOKEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLossAlertOKEmail.CheckedChanged
        If CheckLossAlertOKEmail.Focused = True Then OptionChange()
    End Sub

    Private Sub CheckLossAlertSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLossAlertSound.CheckedChanged
        If CheckLossAlertSound.Focused = True Then OptionChange()
    End Sub

    Private Sub CheckLossAlertEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLossAlertEmail.CheckedChanged
        If CheckLossAlertEmail.Focused = True Then OptionChange()
    End Sub

    ''' <summary>
    ''' The options form closes first. Log is then disposed, so the next reference to the default
    ''' instance creates a new form, and that form is shown modally.
    ''' </summary>
    Private Sub ViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLog.Click
        Me.Close()
        Log.Dispose()
        Log.ShowDialog()
    End Sub

    Private Sub ButtonExportSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExportSettings.Click
        ExportSettingsDialog.Title = "Choose a Filename"
        ExportSettingsDialog.FileName = "LLPingSettings.xml"
        ExportSettingsDialog.Filter = "XML Documents (*.xml)|*.xml"
        If ExportSettingsDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The export loads the settings file and saves it again, rather than copying bytes. A
            ' file that does not parse as XML therefore throws here, and the output is the
            ' document as XmlDocument writes it.
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load(Main.machinesXMLPath)
            xDoc.Save(ExportSettingsDialog.FileName)
        End If
    End Sub

    Private Sub ButtonImportSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImportSettings.Click

        ImportSettingsDialog.Title = "Please Select a File"
        ImportSettingsDialog.FileName = ""
        ImportSettingsDialog.Filter = "XML Documents (*.xml)|*.xml"
        If ImportSettingsDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Pinging stops before the imported file is brought in through UpgradeXML. The table
            ' and this form are then reloaded from the result, and the timer is left as it was
            ' found, so a licence stop holds.
            Dim TimerRunning As Boolean = Main.PingTimer.Enabled
            Main.PingTimer.Stop()
            Main.UpgradeXML(ImportSettingsDialog.FileName)
            Main.initTable()
            Main.PingTimer.Enabled = TimerRunning
            ' GetOptions refills this form from the imported settings, so its controls match the
            ' file.
            GetOptions()
        End If

    End Sub

    Private Sub EditAlertRowColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAlertRowColors.Click
        ' The form is hidden and closed before the colour form opens. OptionsColors is disposed
        ' first so that ShowDialog gets a new instance.
        Me.Hide()
        Me.Close()
        OptionsColors.Dispose()
        OptionsColors.ShowDialog()

    End Sub
    Private Sub CheckDeviationMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDeviationMode.CheckedChanged
        If CheckDeviationMode.Focused Then OptionChange()
    End Sub

    ''' <summary>
    ''' Writes the subject and body boxes back for the selected template, under the same element
    ''' names that GetEmailTemplates reads. There is no Try here, so a failure to load or save the
    ''' file goes to the caller.
    ''' </summary>
    Private Sub SaveTemplate()
        Dim xDoc As New XmlDocument
        Dim xElemRoot As XmlNode
        Dim ClientsNode As XmlNode
        Dim templatename As String = ""
        ' The display name is mapped to an element prefix. For example, "Latency Under Threshold"
        ' gives "latencyok", so the elements are latencyokemailsubject and latencyokemailbody.
        Select Case Template.Text
            Case "Offline"
                templatename = "offline"
            Case "Online"
                templatename = "online"
            Case "Latency Over Threshold"
                templatename = "latency"
            Case "Latency Under Threshold"
                templatename = "latencyok"
            Case "Loss Over Threshold"
                templatename = "loss"
            Case "Loss Under Threshold"
                templatename = "lossok"
        End Select
        ' An unknown template name leaves the file untouched.
        If templatename = "" Then Exit Sub

        xDoc.XmlResolver = Nothing
        xDoc.Load(Main.machinesXMLPath)
        'look for settings if not there create it
        xElemRoot = xDoc.SelectSingleNode("/clients/" + templatename + "emailsubject")
        ClientsNode = xDoc.SelectSingleNode("/clients")

        ' An empty subject removes its element rather than storing an empty value.
        ' GetEmailTemplates then finds nothing and leaves the box blank.
        If TxtEmailSubject.Text = "" Or TxtEmailSubject.Text Is Nothing Then
            If Not xElemRoot Is Nothing Then ClientsNode.RemoveChild(xElemRoot)
        Else
            ' A missing element is built from a fragment and appended under the clients node, so
            ' the first save of a template creates it.
            If xElemRoot Is Nothing Then
                Dim unit As XmlDocumentFragment = xDoc.CreateDocumentFragment()
                unit.InnerXml = "<" + templatename + "emailsubject>" & Main.Encrypt(TxtEmailSubject.Text) & "</" + templatename + "emailsubject>"
                ClientsNode.AppendChild(unit)
            Else
                xElemRoot.InnerText = Main.Encrypt(TxtEmailSubject.Text)
            End If
        End If

        ' The body is handled the same way as the subject: removed when empty, otherwise created
        ' or updated.
        xElemRoot = xDoc.SelectSingleNode("/clients/" + templatename + "emailbody")


        If TxtEmailBody.Text = "" Or TxtEmailBody.Text Is vbNullString Then
            If Not xElemRoot Is Nothing Then ClientsNode.RemoveChild(xElemRoot)
        Else
            If xElemRoot Is Nothing Then
                Dim unit As XmlDocumentFragment = xDoc.CreateDocumentFragment()
                ' The body goes through ParseStringOut before encryption, and GetEmailTemplates
                ' reverses this with Decrypt and then ParseStringIn.
                unit.InnerXml = "<" + templatename + "emailbody>" & Main.Encrypt(ParseStringOut(TxtEmailBody.Text)) & "</" + templatename + "emailbody>"
                ClientsNode.AppendChild(unit)
            Else
                xElemRoot.InnerText = Main.Encrypt(ParseStringOut(TxtEmailBody.Text))
            End If

        End If
        ' The subject and body changes are saved together in a single write.
        xDoc.Save(Main.machinesXMLPath)

    End Sub

End Class
