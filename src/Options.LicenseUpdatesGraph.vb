Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Threading

Partial Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a three-slot array (upper bound 2). Slot 0 holds the decoded license text or an
    ''' empty string. Slot 1 is empty on success, holds the exception message when the server fetch
    ''' fails, or "corrupt" when decoding fails. Slot 2 is never set. With LicenseType exactly
    ''' "FromServer" the encoded license is fetched by serial number; any other value treats
    ''' serialNumber itself as the encoded license. Either way it fills mailbody and mailsubject and
    ''' starts a background thread that mails them.
    ''' </summary>
    Private Function getLicense(ByVal LicenseType As String, ByVal serialNumber As String) As String()
        Dim CRLF As String = Environment.NewLine
        Dim oOutputProcess As System.Diagnostics.Process
        Dim oProcessStdOutput As System.IO.StreamReader
        Dim oProcessErrOutput As System.IO.StreamReader
        Dim ipconfigOutput As String
        Dim ProductSerial As String = ""
        Dim LicenseInformation As String() = New String(2) {}
        LicenseInformation(0) = ""
        LicenseInformation(1) = ""
        Dim webresult As String = ""
        If LicenseType = "FromServer" Then


            'Send serial to server for validation

            Try
                Dim request As System.Net.HttpWebRequest
                ' The page name is built straight from serialNumber, and the whole response body
                ' is taken as the encoded license.
                request = System.Net.WebRequest.Create("http://www.activation-server.example/licenses/" & serialNumber & ".htm")
                With request
                    ' Timeout is in milliseconds, so the fetch waits up to 60 seconds.
                    .Timeout = 60000
                    .Method = "GET"
                    .UserAgent = "MyDownloader v1.0"
                    .Referer = "http://www.activation-server.example/licenses/" & serialNumber & ".htm"
                    .KeepAlive = False
                End With

                Dim response As System.Net.HttpWebResponse
                ' GetResponse throws on a failed connection, a timeout or an error status such as
                ' 404, and each of these lands in the Catch below.
                response = request.GetResponse
                Using response



                    Dim reader As StreamReader = New StreamReader(response.GetResponseStream)
                    ProductSerial = reader.ReadToEnd
                End Using
            Catch ex As Exception
                ' A non-empty message makes webresult non-empty, so the decode block is skipped
                ' and slot 0 stays empty.
                webresult = ex.Message
                LicenseInformation(1) = webresult
            End Try

        Else
            LicenseInformation(1) = ""
            ProductSerial = serialNumber
        End If

        If webresult = "" Then
            Try


                Dim DecodeString As String = ""
                For x = 0 To ProductSerial.Length - 1
                    ' Keeps only characters with codes 48 to 122, which are the digits through the
                    ' lower-case letters plus the punctuation between them. Spaces, dashes, line
                    ' breaks and anything else outside that range are dropped before decoding.
                    If Asc(ProductSerial.Substring(x, 1)) < 123 And Asc(ProductSerial.Substring(x, 1)) > 47 Then

                        DecodeString = DecodeString & ProductSerial.Substring(x, 1)
                    End If
                Next

                ProductSerial = DecodeString
                DecodeString = ""
                ' Outer is the index just before the next unread block, so LenProductSerial -
                ' Outer is the count of characters still unread.
                Dim LenProductSerial As Integer = ProductSerial.Length - 1
                Dim Outer As Integer = -1
                Dim inner As Integer
                Dim cr As Integer
                Dim cri As Integer


                ' Reads the text in square blocks. Each pass takes the largest k by k block that
                ' fits, where k is cr - 1, the integer square root of what is left, and reads it
                ' column by column, which transposes it. For example, with 10 characters the first
                ' pass has k = 3 and reads indexes 0, 3, 6, 1, 4, 7, 2, 5, 8. Outer then becomes 8
                ' and one character is left, so k = 1 reads index 9. An empty serial skips the
                ' loop entirely.
                While LenProductSerial - Outer <> 0
                    cr = 1
                    ' cr ends one past the integer square root: with 10 characters left, cr stops
                    ' at 4 because 4*4 is greater than 10.
                    While cr * cr <= LenProductSerial - Outer
                        cr = cr + 1
                    End While
                    For cri = 1 To cr - 1
                        For inner = 1 To (cr - 1) * (cr - 1) Step (cr - 1)
                            ' Outer + cri + inner - 1 is the block start, plus row cri - 1, plus
                            ' the column offset inner - 1, which steps by k.
                            DecodeString = DecodeString & ProductSerial.Substring(Outer + cri + inner - 1, 1)
                        Next
                    Next
                    Outer = Outer + ((cr - 1) * (cr - 1))
                End While

                Dim UTF8 As System.Text.Encoding = New System.Text.UTF8Encoding
                ' The transposed text must be valid Base64. Otherwise FromBase64String throws and
                ' the Catch marks the license corrupt.
                ProductSerial = UTF8.GetString(Convert.FromBase64String(DecodeString))
                'Decrypt license from base64

                DecodeString = ""
                LenProductSerial = ProductSerial.Length - 1
                Outer = -1

                ' The same square-block transposition as above is applied to the text that came
                ' out of the first Base64 decode.
                While LenProductSerial - Outer <> 0
                    cr = 1
                    While cr * cr <= LenProductSerial - Outer
                        cr = cr + 1
                    End While
                    For cri = 1 To cr - 1
                        For inner = 1 To (cr - 1) * (cr - 1) Step (cr - 1)
                            DecodeString = DecodeString & ProductSerial.Substring(Outer + cri + inner - 1, 1)
                        Next
                    Next

                    Outer = Outer + ((cr - 1) * (cr - 1))
                End While


                ProductSerial = DecodeString
                'Scrub out the serial to normal standard characters
                'This is the reverse of the scrub and random character removal in generator

                DecodeString = ""


                For x = 0 To ProductSerial.Length - 1

                    ' Semicolons are removed from the second transposed text before the final
                    ' Base64 decode.
                    If ProductSerial.Substring(x, 1) <> ";" Then
                        DecodeString = DecodeString & ProductSerial.Substring(x, 1)
                    End If

                Next

                ProductSerial = UTF8.GetString(Convert.FromBase64String(DecodeString))
                ' An empty serial passes every step and leaves both slots empty, which the mail
                ' below reports as denied.
                LicenseInformation(0) = ProductSerial
            Catch
                ' Any failure in the decode steps, such as a bad Base64 length or character, gives
                ' an empty slot 0 and "corrupt" in slot 1.
                LicenseInformation(0) = ""
                LicenseInformation(1) = "corrupt"

            End Try
        End If
        ' Runs the system network configuration command with /all and reads its standard output.
        ' UseShellExecute has to be False for the redirection set below to work.
        oOutputProcess = New System.Diagnostics.Process()

        ipconfigOutput = ""
        ' mailbody and mailsubject are fields shared with MailLicenseActivation, which reads them
        ' later on its own thread.
        mailbody = ""
        mailsubject = ""

        'Request operating system to Startup ipconfig command shell
        oOutputProcess.StartInfo.FileName = "ipconfig"
        oOutputProcess.StartInfo.Arguments = "/all"

        'Set flags required to direct the shell screen to the object process and hide screen from user
        'flags changed to enable full redirection
        oOutputProcess.StartInfo.UseShellExecute = False
        oOutputProcess.StartInfo.CreateNoWindow = True
        oOutputProcess.StartInfo.RedirectStandardInput = False
        oOutputProcess.StartInfo.RedirectStandardOutput = True
        oOutputProcess.StartInfo.RedirectStandardError = True

        'Execute startup of ipconfig shell, opening the output stream.
        oOutputProcess.Start() 'start ipconfig
        oProcessStdOutput = oOutputProcess.StandardOutput 'open output readers
        oProcessErrOutput = oOutputProcess.StandardError 'open err output readers

        'Look to the output via the standard output stream, thats the ipconfig /all information
        ipconfigOutput = oProcessStdOutput.ReadToEnd()
        ' Standard output is read to the end before the streams and the process are closed, so the
        ' command has finished writing by then.
        oProcessStdOutput.Close() 'stop listing to the steam.
        oProcessErrOutput.Close()

        'Close out the ipconfig process, all system references and resources are relinquished
        oOutputProcess.Close()


        mailbody = "Activation request sent for serial number:" & serialNumber & CRLF
        Dim LicenseExpires As Boolean = False
        ' Denied covers every case where slot 0 is empty: a fetch failure, a corrupt license, or
        ' an empty decoded text.
        If LicenseInformation(0) = "" Then
            mailbody = mailbody & "Activation response: Denied" & CRLF
            mailsubject = serialNumber & " - DENIED - Invaild"
        Else
            mailbody = mailbody & "Activation response: Granted" & CRLF
            Dim valueRead As String = ""
            ' The decoded text is parsed as XML with no Try around it. Text that is not
            ' well-formed makes reader.Read throw out of getLicense, and the mail thread is then
            ' never started.
            Using reader As XmlReader = XmlReader.Create(New StringReader(LicenseInformation(0)))
                While reader.Read

                    Select Case reader.Name
                        Case "licensevalid"
                            valueRead = reader.ReadString
                            ' Only the exact text "True" counts as active. The subject is assigned
                            ' here, so a customer name element read before this one is
                            ' overwritten.
                            If valueRead = "True" Then
                                mailbody = mailbody & "License Status: Active " & CRLF
                                mailsubject = serialNumber & " - Granted"
                            Else
                                mailbody = mailbody & "License Status: Deactivated" & CRLF
                                mailsubject = serialNumber & " - DENIED - Serial Number Deactivated"
                            End If
                        Case "licensecustomername"
                            valueRead = reader.ReadString
                            mailbody = mailbody & "Customer Name: " & valueRead & CRLF
                            ' The name is appended to whatever subject exists. If no licensevalid
                            ' element comes first, the subject becomes just " - " followed by the
                            ' name.
                            mailsubject = mailsubject & " - " & valueRead
                        Case "licensecustomercompany"
                            mailbody = mailbody & "Customer Company: " & reader.ReadString & CRLF
                        Case "licensedate"
                            mailbody = mailbody & "License Created: " & reader.ReadString & CRLF
                        Case "licenseversion"
                            mailbody = mailbody & "Program Version Activated for: " & reader.ReadString & CRLF
                        Case "licenseversionlimit"
                            mailbody = mailbody & "Program Version Limit: " & reader.ReadString & CRLF
                        Case "licenselevel"
                            mailbody = mailbody & "Program Access Level " & reader.ReadString & CRLF
                        Case "licensedatelimit"
                            mailbody = mailbody & "License Vaild Until: " & reader.ReadString & CRLF
                            ' Only this element marks the license as expiring; without it the
                            ' Unlimited line below is added.
                            LicenseExpires = True
                    End Select
                End While
            End Using
        End If

        ' Also reached on the denied path, so a denied request still reports Unlimited.
        If LicenseExpires = False Then
            mailbody = mailbody & "License Vaild Until: Unlimited" & CRLF
        End If
        mailbody = mailbody & "--------------------------------------" & CRLF
        ' These lines identify the computer and the signed-in account that made the request.
        mailbody = mailbody & "Computer Name: " & Environment.MachineName & CRLF
        mailbody = mailbody & "User Account Name: " & Environment.UserName & CRLF
        mailbody = mailbody & "User Domain Name: " & Environment.UserDomainName & CRLF
        mailbody = mailbody & "OS Version: " & Environment.OSVersion.ToString & CRLF

        ' Main.oOutputThread is replaced on each call. The thread reads mailbody and mailsubject
        ' when it runs, so they must stay unchanged until it has sent.
        Main.oOutputThread = New Threading.Thread(AddressOf MailLicenseActivation)
        Try
            With Main.oOutputThread
                .Name = Now.ToString & "MailLicenseActivation"
                .Priority = ThreadPriority.BelowNormal
                .IsBackground = True 'thread doesn't block the exiting of the application.
                .Start()
            End With

        Catch ex As Exception
        End Try
        Return LicenseInformation
    End Function
    ''' <summary>
    ''' Sends mailsubject and mailbody through an SMTP relay on port 1025, using the Send overload
    ''' that takes plain strings. Any send failure is dropped, so the license result never depends
    ''' on the mail.
    ''' </summary>
    Private Sub MailLicenseActivation()
        'Set up the mail delivery system

        Dim ReportClient As New System.Net.Mail.SmtpClient
        Dim ReportMessage As New System.Net.Mail.MailMessage


        ReportClient.Host = "mail.smtp-relay.example"
        ReportClient.Port = 1025
        Try
            ReportClient.Send("Zenbenex Activations<activations@activation-server.example>", "activations@activation-server.example", mailsubject, mailbody)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a serial and passes it, with Main's product number and version, to UpdateLicense on
    ''' the activation object. It then acts on slot 1 of the result. InputBox returns an empty
    ''' string on Cancel, and that is passed on unchanged.
    ''' </summary>
    Private Sub BtnUpdateLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdateLicense.Click
        Dim ServerActivation As New ZenbenexActivation

        Dim enteredserial As String = InputBox("Enter your serial number:", "Update License")
        Dim UpdateResult As String() = New String(20) {}
        UpdateResult = ServerActivation.UpdateLicense(enteredserial, Main.LLProductNumber, Main.LLProductVersion)
        Dim LicenseMessage As String
        ' Each known code shows its own message. "valid" and any unrecognised code both call
        ' Main.CheckLicense, but only "valid" tells the user anything.
        LicenseMessage = UpdateResult(1)
        If LicenseMessage = "invalidserial" Then
            MessageBox.Show("Serial number is invalid.")
        ElseIf LicenseMessage = "corrupt" Then
            MessageBox.Show("License is corrupt. Contact Zenbenex Computer Services for support.")
        ElseIf LicenseMessage = "serverdown" Then

            MessageBox.Show("The license activation server is currently down. Please try again later.")
        ElseIf LicenseMessage = "writelocalerror" Then
            MessageBox.Show("Error creating license. Contact Zenbenex Computer Services for support.")
        ElseIf LicenseMessage = "valid" Then
            Main.CheckLicense()
            MessageBox.Show("Activation Successful. Thank you for your support.")
        Else
            Main.CheckLicense()

        End If
    End Sub

    ''' <summary>
    ''' Each tick asks Main to refresh both the update fields and the license fields on this form.
    ''' </summary>
    Private Sub LicenseTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseTimer.Tick
        Main.UpdateOptionsUpdateFields()
        Main.UpdateOptionsLicenseFields()
    End Sub
    Private Sub GetUpdateInfo()
    End Sub

    ''' <summary>
    ''' With UseShellExecute True, the shell opens the web address in the default browser instead of
    ''' running it as a program.
    ''' </summary>
    Private Sub ButtonPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPurchase.Click
        Dim Purchaseprocess As System.Diagnostics.Process = New System.Diagnostics.Process()
        Purchaseprocess.StartInfo.FileName = "http://www.product-store.example/software/pingmonitor/"
        Purchaseprocess.StartInfo.CreateNoWindow = True
        Purchaseprocess.StartInfo.UseShellExecute = True
        Purchaseprocess.Start()
    End Sub

    Private Sub ButtonInstallUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInstallUpdates.Click
        Main.UpdateInstall()
    End Sub

    ''' <summary>
    ''' There is no Focused check here, so any selection change refills the shared path box from the
    ''' stored field and always calls OptionChange.
    ''' </summary>
    Private Sub ComboWebMonitorUploadMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboWebMonitorUploadMethod.SelectedIndexChanged
        ChangeWebMonitorUploadMethod()
        OptionChange()

    End Sub

    ''' <summary>
    ''' The Focused check lets only edits typed by the user call OptionChange. Text set from code
    ''' while the box is unfocused, as GetOptions does, is ignored. The handlers below follow the
    ''' same rule.
    ''' </summary>
    Private Sub TextFTPUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFTPUserName.TextChanged
        If TextFTPUserName.Focused Then
            OptionChange()
        End If
    End Sub

    ''' <summary>
    ''' Password edits count only when typed; GetOptions fills this box with the Main.Decrypt result
    ''' while it is unfocused.
    ''' </summary>
    Private Sub TextFTPPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFTPPassword.TextChanged
        If TextFTPPassword.Focused Then
            OptionChange()
        End If
    End Sub

    ''' <summary>
    ''' Lets through backspace and the digits 0 to 9 (codes 48 to 57), and swallows every other
    ''' typed key. For example, '8' (56) passes and '-' (45) is blocked. Text set from code is not
    ''' filtered.
    ''' </summary>
    Private Sub TextFTPPort_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFTPPort.KeyPress
        If e.KeyChar = ControlChars.Back Then Return
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        Else
            e.Handled = False

        End If

    End Sub

    ''' <summary>
    ''' A port loaded by GetOptions does not mark a change; only typed edits do.
    ''' </summary>
    Private Sub TextFTPPort_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFTPPort.TextChanged
        If TextFTPPort.Focused Then
            OptionChange()
        End If

    End Sub

    ''' <summary>
    ''' Loaded from webmonitorftpfilepath by GetOptions; only typed edits count as a change.
    ''' </summary>
    Private Sub TextFTPDestination_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFTPDestination.TextChanged
        If TextFTPDestination.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub ButtonCheckForUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCheckForUpdate.Click
        Main.CheckUpdate()
        GetUpdateInfo()
    End Sub

    ''' <summary>
    ''' A combo has focus while its list is being used, so a pick from the list counts, while the
    ''' value GetOptions sets from graphtype does not.
    ''' </summary>
    Private Sub ComboGraphType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboGraphType.SelectedIndexChanged
        If ComboGraphType.Focused Then
            OptionChange()

        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as the FTP port box, so typed characters are limited to 0 through 9.
    ''' </summary>
    Private Sub TextGraphLineThickness_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextGraphLineThickness.KeyPress
        If e.KeyChar = ControlChars.Back Then Return
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        Else
            e.Handled = False

        End If
    End Sub

    Private Sub TextGraphLineThickness_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextGraphLineThickness.TextChanged
        If TextGraphLineThickness.Focused Then
            OptionChange()
        End If
    End Sub


    ''' <summary>
    ''' The graph check boxes from here on are loaded from the graph elements in GetOptions. A click
    ''' or key press gives a box focus before it toggles, so only those user actions call
    ''' OptionChange.
    ''' </summary>
    Private Sub CheckGraphLatencyLimits_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGraphLatencyLimits.CheckedChanged
        If CheckGraphLatencyLimits.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckGraphMachineAverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGraphMachineAverage.CheckedChanged
        If CheckGraphMachineAverage.Focused Then
            OptionChange()
        End If

    End Sub

    Private Sub CheckGraphMachineMovingAverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGraphMachineMovingAverage.CheckedChanged
        If CheckGraphMachineMovingAverage.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckGraphDeviationAverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGraphDeviationAverage.CheckedChanged
        If CheckGraphDeviationAverage.Focused Then
            OptionChange()
        End If

    End Sub

    Private Sub CheckGraphDeviationMovingAverage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGraphDeviationMovingAverage.CheckedChanged
        If CheckGraphDeviationMovingAverage.Focused Then
            OptionChange()
        End If
    End Sub

    ''' <summary>
    ''' Main table column toggle, loaded from tableaddress in GetOptions.
    ''' </summary>
    Private Sub CheckAddress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAddress.CheckedChanged
        If CheckAddress.Focused Then
            OptionChange()
        End If


    End Sub

    Private Sub CheckIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckIP.CheckedChanged
        If CheckIP.Focused Then
            OptionChange()
        End If

    End Sub

    ''' <summary>
    ''' The web table column toggles mirror the main table ones and are loaded from the webtable
    ''' elements in GetOptions.
    ''' </summary>
    Private Sub CheckWebTableAddress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableAddress.CheckedChanged
        If CheckWebTableAddress.Focused Then
            OptionChange()
        End If

    End Sub

    Private Sub CheckWebTableIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableIP.CheckedChanged
        If CheckWebTableIP.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckWebTableAvg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableAvg.CheckedChanged
        If CheckWebTableAvg.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckWebTableMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableMin.CheckedChanged
        If CheckWebTableMin.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckWebTableMax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableMax.CheckedChanged
        If CheckWebTableMax.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckWebTableSent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableSent.CheckedChanged
        If CheckWebTableSent.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckWebTableReply_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableReply.CheckedChanged
        If CheckWebTableReply.Focused Then
            OptionChange()
        End If
    End Sub

    Private Sub CheckWebTableLost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckWebTableLost.CheckedChanged
        If CheckWebTableLost.Focused Then
            OptionChange()
        End If
    End Sub

    ''' <summary>
    ''' Loaded from autoupdate in GetOptions; as with the other boxes, only a user action marks a
    ''' change.
    ''' </summary>
    Private Sub CheckUpdatesAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdatesAuto.CheckedChanged
        If CheckUpdatesAuto.Focused Then
            OptionChange()
        End If
    End Sub

End Class
