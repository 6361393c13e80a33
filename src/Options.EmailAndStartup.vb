' Manages the e-mail and startup parts of the Options form. It edits the e-mail account list held
' in Main.EmailTable and mirrors each account as an email element under the clients root of the
' XML file at Main.machinesXMLPath. It also turns on autostart, either through the Run registry
' key or as a Windows service. Grid row 0 is never edited, tested or removed as an account;
' selecting it or pressing the new-account button clears the fields for a new entry.
' EmailNamePreviousValue carries the name last loaded or saved, so SaveEmailServers can replace
' the matching XML node. Most change handlers act only while their control has focus, so text set
' by code causes no save, and settings edits go through OptionChange.
Imports Microsoft.Win32
Imports System.Xml
Imports System.Threading
Imports System.IO
Imports System.Security
Imports System.Security.AccessControl
Imports System.ServiceProcess
Imports System.Security.Principal
Imports System.Runtime.InteropServices

Partial Public Class Options
    Inherits System.Windows.Forms.Form

    'functions used for persistance in email body and subjects...
    Private Function ParseStringOut(ByVal inputStr As String)
        ' Flattens text to one line for storage. The lines are joined with the %20 marker, then
        ' every character outside printable ASCII 32 to 126 is dropped, which also removes any
        ' leftover line-break characters, tabs and non-ASCII letters. Example: "Hi", a line break,
        ' then "there" becomes Hi%20there. ParseStringIn turns the marker back into
        ' Environment.NewLine.
        Dim count As Integer
        Dim tempstr As String = ""
        Dim tempstr2 As String = ""
        Dim c() As String
        c = inputStr.Split(Environment.NewLine)
        For count = 0 To c.Length - 1
            ' The last piece gets no marker, so N lines give N minus 1 markers and no trailing
            ' %20.
            If (count <> c.Length - 1) Then
                tempstr2 = tempstr2 + c(count)
                tempstr2 = tempstr2 + "%20"
            Else
                tempstr2 = tempstr2 + c(count)
            End If
        Next
        For count2 = 0 To tempstr2.Length - 1
            If Asc(tempstr2.Substring(count2, 1)) > 31 And Asc(tempstr2.Substring(count2, 1)) < 127 Then
                tempstr = tempstr + tempstr2.Substring(count2, 1)
            End If
        Next
        Return tempstr
    End Function
    ''' <summary>
    ''' Reverses ParseStringOut by replacing each %20 with Environment.NewLine and copying every
    ''' other character unchanged. A %20 typed as plain text also comes back as a line break, since
    ''' the marker has no escape.
    ''' </summary>
    Private Function ParseStringIn(ByVal inputStr As String)
        Dim count As Integer
        Dim tempstr As String = ""
        Dim addornot As Boolean = False
        For count = 0 To inputStr.Length - 1
            addornot = False
            ' The marker is tested only while at least three characters remain from count, so
            ' Substring never runs past the end; a shorter tail is copied as it is.
            If (inputStr.Length - 3) >= count Then
                If (inputStr.Substring(count, 3) = "%20") Then
                    tempstr += Environment.NewLine
                    addornot = True
                    ' Skips the other two marker characters, and the loop's own step then resumes
                    ' after the marker. For Hi%20there the marker is found at index 2, and the
                    ' next character read is t at index 5.
                    count += 2
                End If
            End If
            If Not (addornot) Then
                tempstr += inputStr.Substring(count, 1)
            End If
        Next
        Return tempstr

    End Function

    'builds an XPath string literal that may hold any quote characters
    Friend Shared Function XPathLiteral(ByVal value As String) As String
        ' XPath 1.0 literals have no escape, so a value is wrapped in whichever quote it lacks,
        ' and Nothing becomes the empty literal ''. When both kinds occur, the value is split at
        ' each apostrophe into a concat call: a'b"c gives concat('a',"'",'b"c').
        If value Is Nothing Then value = ""
        If Not value.Contains("'") Then Return "'" + value + "'"
        If Not value.Contains("""") Then Return """" + value + """"
        Return "concat('" + value.Replace("'", "',""'"",'") + "')"
    End Function


    ''' <summary>
    ''' Text set from code while the box lacks focus does not call SaveTemplate; only user edits
    ''' save.
    ''' </summary>
    Private Sub TxtEmailSubject_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmailSubject.TextChanged
        If TxtEmailSubject.Focused = True Then
            SaveTemplate()
        End If
    End Sub

    ''' <summary>
    ''' Same focus guard as the subject box.
    ''' </summary>
    Private Sub TxtEmailBody_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmailBody.TextChanged
        If TxtEmailBody.Focused = True Then
            SaveTemplate()
        End If
    End Sub


    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Options_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Redraws the main window's grid on close, so account and option changes made here show
        ' there.
        Main.DrawDataGrid()
    End Sub

    Private Sub Options_LoadTemplate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Setting the text on load picks the template shown first. When it matches a list item,
        ' the combo's selection change runs GetEmailTemplates.
        Template.Text = "Offline"
    End Sub

    Private Sub Template_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Template.SelectedIndexChanged
        ' Calls GetEmailTemplates on every selection change, including one made by code on load,
        ' because this handler has no focus guard.
        GetEmailTemplates()

    End Sub

    Private Sub EmailServers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailServers.Click

    End Sub


    Private Sub DGEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGEmail.Click

        ' Focus returns whether the grid took the focus, and only then is the clicked row read.
        If DGEmail.Focus Then
            ' Row 0 is not an account, and clicking it clears the fields for a new entry. Any
            ' other grid row index is used as the same index in Main.EmailTable.
            If DGEmail.CurrentRow.Index > 0 Then
                ' An existing account's name is locked, because the name is how SaveEmailServers
                ' finds its XML node.
                EmailName.Enabled = False
                NewEmailAccountBool = False
                Main.EmailTableRow = Main.EmailTable.Rows(DGEmail.CurrentRow.Index)

                EmailName.Text = Main.EmailTableRow.Item("EmailName")
                emailServer.Text = Main.EmailTableRow.Item("EmailServer")
                emailPort.Text = Main.EmailTableRow.Item("EmailSMTPPort")
                ' User name and password may be DBNull, since they are optional when saving. The
                ' other fields are required and are read without a check.
                If Not Main.EmailTableRow.Item("EmailUserName") Is DBNull.Value Then
                    EmailUsername.Text = Main.EmailTableRow.Item("EmailUserName")
                Else
                    EmailUsername.Text = ""

                End If
                If Not Main.EmailTableRow.Item("EmailPassword") Is DBNull.Value Then
                    emailPassword.Text = Main.EmailTableRow.Item("EmailPassword")
                Else
                    emailPassword.Text = ""
                End If

                EmailFrom.Text = Main.EmailTableRow.Item("EmailFrom")
                EmailTo.Text = Main.EmailTableRow.Item("EmailTo")
                ' Remembered so the next save removes the node with this name before writing the
                ' new one.
                EmailNamePreviousValue = EmailName.Text
            Else
                EmailName.Enabled = True
                EmailName.Text = ""
                emailServer.Text = ""
                emailPort.Text = ""
                EmailUsername.Text = ""
                emailPassword.Text = ""
                EmailFrom.Text = ""
                EmailTo.Text = ""

            End If
        End If
    End Sub

    Private Sub DGEmail_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DGEmail.Paint
        Dim x As Integer
        ' The three visible columns share the width, each one pixel narrower. A 300-pixel grid
        ' gives 99, 99 and 99, because the Double result is rounded on assignment.
        DGEmail.Columns.Item(0).Width = (DGEmail.Width / 3) - 1
        DGEmail.Columns.Item(1).Width = (DGEmail.Width / 3) - 1
        DGEmail.Columns.Item(2).Width = (DGEmail.Width / 3) - 1
        DGEmail.GridColor = Main.GetColor("grid")
        DGEmail.BackgroundColor = Color.FromArgb(50, 50, 50)
        ' Row 0 is drawn in the header colour, matching its use as the row that holds no account.
        DGEmail.Rows(0).DefaultCellStyle.ForeColor = Main.GetColor("header")
        'Make all of the columns invisible from the 4th column on
        For x = 3 To DGEmail.Columns.Count - 1
            ' Set only when it changes: Mono repaints on every set, and this runs in Paint.
            If DGEmail.Columns(x).Visible Then DGEmail.Columns(x).Visible = False
        Next
        Dim count As Integer
        ' Fixed 15-pixel rows, applied again on every paint.
        For count = 0 To DGEmail.RowCount - 1
            DGEmail.Rows(count).Height = 15
        Next
    End Sub

    ''' <summary>
    ''' Writes the account in the fields to Main.EmailTable and to the XML file. Nothing happens
    ''' unless name, server, port, from and to are all filled; user name and password may be empty.
    ''' It runs from EmailName's change handler, so it can repeat as the user types, and each
    ''' complete run rewrites the file.
    ''' </summary>
    Private Sub SaveEmailServers()
        Dim NewLine As String
        Dim oxmlF As XmlDocumentFragment
        Dim tText As String
        Dim oRoot As XmlNode
        Dim nodeDel As XmlNode
        Dim strXPath As String
        Dim xmlDoc As New XmlDocument
        If EmailName.Text <> "" And emailServer.Text <> "" And emailPort.Text <> "" And EmailFrom.Text <> "" And EmailTo.Text <> "" Then
            ' After a save the name box is locked, so later saves of this account keep its name.
            EmailName.Enabled = False

            xmlDoc.Load(Main.machinesXMLPath)
            ' A selected account row is updated in place; row 0 means a new account.
            If DGEmail.CurrentRow.Index > 0 Then
                Main.EmailTableRow = Main.EmailTable.Rows(DGEmail.CurrentRow.Index)
                Main.EmailTableRow.Item("EmailName") = EmailName.Text
                Main.EmailTableRow.Item("EmailServer") = emailServer.Text
                Main.EmailTableRow.Item("EmailSMTPPort") = emailPort.Text
                Main.EmailTableRow.Item("EmailUserName") = EmailUsername.Text
                Main.EmailTableRow.Item("EmailPassword") = emailPassword.Text
                Main.EmailTableRow.Item("EmailFrom") = EmailFrom.Text
                Main.EmailTableRow.Item("EmailTo") = EmailTo.Text

            Else

                Dim count As Integer
                ' Duplicate names are refused. The scan starts at row 1 because row 0 holds no
                ' account. On a match the new-account button clears the form and resets
                ' EmailNamePreviousValue, and the method returns before anything is written.
                For count = 1 To Main.EmailTable.Rows.Count - 1
                    Main.EmailTableRow = Main.EmailTable.Rows(count)
                    If EmailName.Text = Main.EmailTableRow.Item("EmailName") Then
                        MessageBox.Show("The account description '" + EmailName.Text + "' already exists.")
                        ButtonNewEmailAccount.PerformClick()
                        Exit Sub
                    End If
                Next

                Main.EmailTableRow = Main.EmailTable.NewRow
                Main.EmailTableRow.Item("EmailName") = EmailName.Text
                Main.EmailTableRow.Item("EmailServer") = emailServer.Text

                Main.EmailTableRow.Item("EmailSMTPPort") = emailPort.Text
                Main.EmailTableRow.Item("EmailUserName") = EmailUsername.Text
                Main.EmailTableRow.Item("EmailPassword") = emailPassword.Text
                Main.EmailTableRow.Item("EmailFrom") = EmailFrom.Text
                Main.EmailTableRow.Item("EmailTo") = EmailTo.Text
                Main.EmailTable.Rows.Add(Main.EmailTableRow)

                ' The new row is selected, so the next save takes the update branch above.
                DGEmail.Invalidate()
                DGEmail.CurrentCell = DGEmail(0, Main.EmailTable.Rows.Count - 1)
            End If
            ' Removes the node saved under the previous name, so an edit replaces the node instead
            ' of adding a second one. For a new account the previous value is empty, and when no
            ' node matches nothing is removed. The node is appended again below, so an edited
            ' account moves to the end of the file.
            strXPath = "/clients/email[emailname=" + XPathLiteral(EmailNamePreviousValue) + "]"
            nodeDel = xmlDoc.SelectSingleNode(strXPath)
            If nodeDel IsNot Nothing Then
                nodeDel.ParentNode.RemoveChild(nodeDel)
            End If
            ' save to xml file
            NewLine = System.Environment.NewLine
            ' Values are XML-escaped, so characters such as < or & cannot break the fragment
            ' parsed below.
            tText = NewLine + "<email>" + NewLine + "<emailname>" + SecurityElement.Escape(EmailName.Text) + "</emailname>" + NewLine
            tText = tText + "<emailfrom>" + SecurityElement.Escape(EmailFrom.Text) + "</emailfrom>" + NewLine
            tText = tText + "<emailto>" + SecurityElement.Escape(EmailTo.Text) + "</emailto>" + NewLine
            tText = tText + "<emailserver>" + SecurityElement.Escape(emailServer.Text) + "</emailserver>" + NewLine
            ' Password and user name elements are written only when a user name is given. The
            ' password is stored as returned by Main.Encrypt.
            If EmailUsername.Text <> "" Then
                If emailPassword.Text <> "" Then
                    tText += "<emailpassword>" & Main.Encrypt(emailPassword.Text) & "</emailpassword>" & NewLine
                End If
                tText = tText + "<emailusername>" + SecurityElement.Escape(EmailUsername.Text) + "</emailusername>" + NewLine
            End If
            tText = tText + "<emailsmtpport>" + SecurityElement.Escape(emailPort.Text) + "</emailsmtpport>" + NewLine + "</email>" + NewLine
            oxmlF = xmlDoc.CreateDocumentFragment
            ' Assigning InnerXml parses the text; malformed markup throws here, before the file is
            ' saved.
            oxmlF.InnerXml = tText
            oRoot = xmlDoc.DocumentElement
            oRoot.AppendChild(oxmlF)

            xmlDoc.Save(Main.machinesXMLPath)
        End If
        ' Updated even when required fields are missing, so the next complete save looks for a
        ' node under the name now in the box.
        EmailNamePreviousValue = EmailName.Text
    End Sub


    Private Sub EmailName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailName.TextChanged
        'this function will only fire if the text is entered by the user not by the system triggered textchanged events
        If EmailName.Focused = True Then
            SaveEmailServers()
        End If

    End Sub

    Private Sub ButtonNewEmailAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNewEmailAccount.Click
        ' Selecting row 0 puts the form in new-account mode for the other handlers, which treat
        ' row 0 as holding no account.
        DGEmail.CurrentCell = DGEmail(0, 0)
        DGEmail.ClearSelection()
        NewEmailAccountBool = True
        ' The new account replaces no node: the name shown before is forgotten.
        EmailNamePreviousValue = ""
        EmailName.Enabled = True
        EmailName.Text = ""
        emailServer.Text = ""
        emailPort.Text = ""
        EmailUsername.Text = ""
        emailPassword.Text = ""
        EmailFrom.Text = ""
        EmailTo.Text = ""
        ' Focus goes to the name box, because its edits are what call SaveEmailServers.
        EmailName.Focus()
    End Sub
    Private Sub ButtonSendTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSendTestEmail.Click
        ' Sends a test message through the account shown in the form. SendMail reports a failure.
        If DGEmail.CurrentRow.Index > 0 Then
            ' SetMailInfo runs first. Entries 6 and 7 of Main.SendMailInfo are then replaced with
            ' fixed test text naming this machine, so SendMail sends that text through the named
            ' account.
            Main.SetMailInfo(EmailName.Text)
            Main.SendMailInfo(6) = "SymeVia Monitor Test Email"
            Main.SendMailInfo(7) = "This is a test message from SymeVia Monitor on " & Environment.MachineName & "."
            Main.SendMail()
        Else
            MessageBox.Show("Please make a selection first.")
        End If
    End Sub

    Private Sub ButtonRemoveEmailAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveEmailAccount.Click
        ' Row 0 holds no account, so there is nothing to remove.
        If DGEmail.CurrentRow.Index = 0 Then Exit Sub
        Dim alerttext As String = ""
        Dim count As Integer
        ' An account still named by any alert in Main.AlertTable is kept. Each match is put in
        ' front of the list, so the message shows the last matching alert first.
        For count = 0 To Main.AlertTable.Rows.Count - 1
            Main.AlertTableRow = Main.AlertTable.Rows(count)
            If Not IsDBNull(Main.AlertTableRow.Item("EmailName")) Then
                If EmailName.Text = Main.AlertTableRow.Item("EmailName") Then
                    alerttext = "Machine Name: " & Main.AlertTableRow.Item("Name") & "       Alert Type: " & Main.AlertTableRow.Item("Type") & Environment.NewLine & alerttext

                End If
            End If
        Next
        If alerttext <> "" Then
            MessageBox.Show("The following alerts are using the email account you are trying to remove." + Environment.NewLine + "Please change them to a different account:" & Environment.NewLine & alerttext)
            Exit Sub
        End If
        EmailName.Focus()
        Dim xmlDoc As New XmlDocument
        Dim nodeDel As XmlNode
        Dim strXPath As String
        ' The grid row index is used directly as the table index, as in the other handlers of this
        ' form.
        Main.EmailTableRow = Main.EmailTable.Rows(DGEmail.CurrentRow.Index)

        xmlDoc.Load(Main.machinesXMLPath)

        strXPath = "/clients/email[emailname=" & XPathLiteral(Main.EmailTableRow.Item("EmailName").ToString()) & "]"
        nodeDel = xmlDoc.SelectSingleNode(strXPath)
        ' A missing node is reported, but the file is still saved and the table row still removed.
        If nodeDel Is Nothing Then
            MessageBox.Show("Can't find " & Main.EmailTableRow.Item("EmailName"), "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            nodeDel.ParentNode.RemoveChild(nodeDel)
        End If
        xmlDoc.Save(Main.machinesXMLPath)
        ' The row is removed after the file is saved. The selection then moves to row 0 and the
        ' fields are cleared for a new entry.
        Main.EmailTable.Rows.RemoveAt(DGEmail.CurrentRow.Index)
        DGEmail.CurrentCell = DGEmail(0, 0)
        DGEmail.ClearSelection()
        EmailName.Enabled = True
        EmailName.Text = ""
        emailServer.Text = ""
        emailPort.Text = ""
        EmailUsername.Text = ""
        emailPassword.Text = ""
        EmailFrom.Text = ""
        EmailTo.Text = ""

    End Sub

    Private Sub CheckShowGraph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckShowGraph.CheckedChanged
        ' Like the other option controls here, only a user change calls OptionChange.
        If CheckShowGraph.Focused = True Then
            OptionChange()
        End If

    End Sub

    Private Sub ButtonHTMLFilePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHTMLFilePath.Click
        ExportSettingsDialog.Title = "Choose a Filename"
        ExportSettingsDialog.FileName = "SymeVia"
        ExportSettingsDialog.Filter = "HTML Documents (*.htm)|*.htm"
        ' TextWebMonitorPath gets its text from code while the button has focus, so its own
        ' handler skips the save, and OptionChange is called here instead.
        If ExportSettingsDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextWebMonitorPath.Text = ExportSettingsDialog.FileName
            OptionChange()
        End If
    End Sub


    Private Sub CheckWebMonitor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebMonitor.CheckedChanged
        If CheckWebMonitor.Focused = True Then
            OptionChange()
        End If
    End Sub

    Private Sub TextWebMonitorInterval_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextWebMonitorInterval.KeyPress
        ' Backspace always passes, and otherwise only digits 48 to 57 are accepted. Only typed
        ' keys are filtered, so pasted text reaches TextChanged unchecked.
        If e.KeyChar = ControlChars.Back Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        Else
            e.Handled = False
        End If

    End Sub

    Private Sub TextWebMonitorInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextWebMonitorInterval.TextChanged
        If TextWebMonitorInterval.Focused = True Then
            OptionChange()
        End If
    End Sub

    Private Sub TextWebMonitorPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextWebMonitorPath.TextChanged
        If TextWebMonitorPath.Focused = True Then
            OptionChange()
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as TextWebMonitorInterval.
    ''' </summary>
    Private Sub TextWebMonitorPageInterval_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextWebMonitorPageInterval.KeyPress
        If e.KeyChar = ControlChars.Back Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub TextWebMonitorPageInterval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextWebMonitorPageInterval.TextChanged
        If TextWebMonitorPageInterval.Focused = True Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckMinimizeToTray_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMinimizeToTray.CheckedChanged
        If CheckMinimizeToTray.Focused = True Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckBalloonAlerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBalloonAlerts.CheckedChanged
        If CheckBalloonAlerts.Focused = True Then
            OptionChange()
        End If

    End Sub

    Private Sub ComboDefaultGraph_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboDefaultGraph.SelectedIndexChanged
        If ComboDefaultGraph.Focused = True Then
            OptionChange()
        End If
    End Sub

    Private Sub ChkWebMonitorGraph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkWebMonitorGraph.CheckedChanged
        If ChkWebMonitorGraph.Focused = True Then

            OptionChange()
        End If

    End Sub

    ''' <summary>
    ''' Same digit-only filter as TextWebMonitorInterval.
    ''' </summary>
    Private Sub TextWebMonitorGraphHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextWebMonitorGraphHeight.KeyPress
        If e.KeyChar = ControlChars.Back Then Exit Sub
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub TextWebMonitorGraphHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextWebMonitorGraphHeight.TextChanged
        If Me.TextWebMonitorGraphHeight.Focused = True Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckStartMinimized_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStartMinimized.CheckedChanged
        If CheckStartMinimized.Focused = True Then
            OptionChange()
        End If

    End Sub

    Private Sub CheckStartWithWindows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStartWithWindows.CheckedChanged
        If CheckStartWithWindows.Focused = True Then
            Dim reg As RegistryKey
            Try
                If CheckStartWithWindows.Checked = True Then
                    ' The Run key under HKEY_LOCAL_MACHINE starts the program at every user's
                    ' logon, and changing it needs write rights to the machine hive. The value
                    ' points at the executable in the application's base directory.
                    reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                    reg.SetValue("SymeVia Monitor", AppDomain.CurrentDomain.BaseDirectory() + "SymeVia Monitor.exe")
                    reg.Close()
                Else
                    reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                    ' False lets the delete pass quietly when the value is absent.
                    reg.DeleteValue("SymeVia Monitor", False)
                    reg.Close()
                End If
            Catch ex As Exception
                ' Without the rights, or the key, the user is told and the box goes back unsaved.
                ' It loses the focus first, so this handler does not run again.
                MessageBox.Show("Start with Windows could not be changed: " & ex.Message)
                Me.ActiveControl = Nothing
                CheckStartWithWindows.Checked = Not CheckStartWithWindows.Checked
                Exit Sub
            End Try
            ' Reached only when the registry change succeeded.
            OptionChange()


        End If

    End Sub

    Private Sub CheckStartAsService_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStartAsService.CheckedChanged
        If CheckStartAsService.Focused = True Then
            If CheckStartAsService.Checked = True Then

                ' Install and uninstall run on a background worker, so the form stays responsive
                ' while the external tools run. The thread is kept in Main.oOutputThread,
                ' replacing any earlier reference.
                Main.oOutputThread = New Threading.Thread(AddressOf installService)
                Try
                    With Main.oOutputThread
                        ' The name joins the current time with the task, so separate runs can be
                        ' told apart.
                        .Name = Now.ToString + "installService"
                        .Priority = Threading.ThreadPriority.BelowNormal
                        ' Background threads are identical to foreground threads, except that 
                        ' background threads do not prevent a process from terminating. 
                        ' Once all foreground threads belonging to a process have terminated, 
                        ' the common language runtime ends the process.
                        .IsBackground = True
                        .Start()
                    End With
                Catch ex As Exception
                End Try
            Else
                Main.oOutputThread = New Threading.Thread(AddressOf uninstallService)
                Try
                    With Main.oOutputThread
                        .Name = Now.ToString + "uninstallService"
                        .Priority = Threading.ThreadPriority.BelowNormal
                        ' Background threads are identical to foreground threads, except that 
                        ' background threads do not prevent a process from terminating. 
                        ' Once all foreground threads belonging to a process have terminated, 
                        ' the common language runtime ends the process.
                        .IsBackground = True
                        .Start()
                    End With
                Catch ex As Exception
                End Try

            End If
            ' Called right after the thread starts, not after it ends, so the option is saved
            ' whatever the install result.
            OptionChange()
        End If
    End Sub

    Private Sub installService()
        Dim Process As Process
        Dim Output As StreamReader
        Dim OutputText As String
        Try

            ' Works in two steps: it registers the service executable with the framework's
            ' InstallUtil, then starts it with net start. The second step runs only when the first
            ' exits with code 0 and raises no exception.
            Process = New Process()
            Process.StartInfo.FileName = Environment.GetEnvironmentVariable("SystemRoot") + "\Microsoft.NET\Framework\v2.0.50727\InstallUtil.exe"
            ' The path is quoted so a base directory with spaces stays one argument.
            Process.StartInfo.Arguments = """" + AppDomain.CurrentDomain.BaseDirectory() + "SymeVia Monitor Service.exe"""
            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.CreateNoWindow = True
            Process.StartInfo.RedirectStandardInput = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.Start()
            Output = Process.StandardOutput
            ' The output is read first, so a full pipe cannot hold InstallUtil, then this worker
            ' thread waits until it exits.
            OutputText = Output.ReadToEnd
            Process.WaitForExit()
            ' In Devmode the raw output of each step is shown.
            If Main.Devmode = True Then
                MessageBox.Show(OutputText)
            End If
            ' A failed install is told, and the service is not started.
            If Process.ExitCode <> 0 Then
                MessageBox.Show("The service could not be installed." & Environment.NewLine & OutputText)
                Exit Sub
            End If
        Catch Ex As Exception
            If Main.Devmode = True Then
                MessageBox.Show(Err.GetException().Message)
            Else
                MessageBox.Show("The service could not be installed: " & Err.GetException().Message)
            End If
            Exit Sub
        End Try
        Try
            Process = New Process()
            Process.StartInfo.FileName = "net"
            ' The service name is quoted because it contains spaces.
            Process.StartInfo.Arguments = "start ""SymeVia Monitor Service"""
            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.CreateNoWindow = True
            Process.StartInfo.RedirectStandardInput = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.Start()
            Output = Process.StandardOutput
            OutputText = Output.ReadToEnd
            Process.WaitForExit()
            ' Outside Devmode, the exit code of net picks between the failure and success
            ' messages. In Devmode only the raw output is shown.
            If Main.Devmode = True Then
                MessageBox.Show(OutputText)
            ElseIf Process.ExitCode <> 0 Then
                MessageBox.Show("The service is installed but could not be started." & Environment.NewLine & OutputText)
            Else
                MessageBox.Show("The service is installed and is running. The service must be restarted if changes to the configuration are made or changes will not be reflected in the service.")
            End If

        Catch ex As Exception
            If Main.Devmode = True Then
                MessageBox.Show(Err.GetException().Message)
            End If
        End Try
    End Sub
    Private Sub uninstallService()
        Dim Process As Process
        Dim Output As StreamReader
        Dim OutputText As String
        Try

            Process = New Process()
            Process.StartInfo.FileName = Environment.GetEnvironmentVariable("SystemRoot") + "\Microsoft.NET\Framework\v2.0.50727\InstallUtil.exe"
            ' The /u switch makes InstallUtil remove the service. As in installService, the output
            ' is read to the end before waiting for exit.
            Process.StartInfo.Arguments = """" + AppDomain.CurrentDomain.BaseDirectory() + "SymeVia Monitor Service.exe"" /u"
            Process.StartInfo.UseShellExecute = False
            Process.StartInfo.CreateNoWindow = True
            Process.StartInfo.RedirectStandardInput = False
            Process.StartInfo.RedirectStandardOutput = True
            Process.Start()
            Output = Process.StandardOutput
            OutputText = Output.ReadToEnd
            Process.WaitForExit()
            If Main.Devmode = True Then
                MessageBox.Show(OutputText)
            Else
                MessageBox.Show("The service has been stopped and uninstalled.")
            End If
        Catch Ex As Exception
            If Main.Devmode = True Then
                MessageBox.Show(Err.GetException().Message)
            End If
        End Try


    End Sub

End Class
