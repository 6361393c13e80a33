' Loads the monitored machines, colours, email accounts and alerts from an XML file into the
' form's tables, then starts one background ping thread per machine and a repeating ping timer.
' Each ping thread reads its row index from its thread name, pings the address stored at that
' index, and writes the round-trip time back into a shared array at the same index, with 999999
' meaning no reply. Email account values pass through a shared string array: SetMailInfo fills it
' by account name, and SendMail builds and sends a message from it. When the service option is
' set, the code starts a Windows service, or installs and then starts it on a background thread if
' querying it fails. Row 0 of the ping, email and alert tables is a header row, so loops over data
' start at 1.
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.ServiceProcess
Imports System.Data

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all tables and the address and round-trip arrays from the file, so it must finish
    ''' before any ping thread or the timer reads those arrays.
    ''' </summary>
    Sub initTable()
        Dim currReadString As String = ""
        PingTable.Clear()
        'Header Row
        PingTableRow = PingTable.NewRow
        ' The column titles are stored as data row 0, so the first machine becomes row 1 of the
        ' grid and of the address and round-trip arrays.
        PingTableRow("Name") = "Name"
        PingTableRow("Address") = "Address"
        PingTableRow("IP") = "IP"
        PingTableRow("Curr") = "Curr"
        PingTableRow("Avg") = "Avg"
        PingTableRow("Min") = "Min"
        PingTableRow("Max") = "Max"
        PingTableRow("Sent") = "Sent"
        PingTableRow("Reply") = "Reply"
        PingTableRow("Lost") = "Lost %"
        PingTable.Rows.Add(PingTableRow)
        'Header Row
        EmailTable.Clear()
        EmailTableRow = EmailTable.NewRow
        EmailTableRow("EmailName") = "Account Description"
        EmailTableRow("EmailFrom") = "Email From"
        EmailTableRow("EmailTo") = "Email To"
        EmailTableRow("EmailServer") = "SMTP Server"
        EmailTable.Rows.Add(EmailTableRow)
        'Header row
        AlertTable.Clear()
        ' The colours are read afresh too, or a reload (an import) would list each one twice.
        ColorTable.Clear()
        AlertTableRow = AlertTable.NewRow
        AlertTableRow("Name") = "Alert Description"
        AlertTableRow("Type") = "Type"
        AlertTableRow("Action") = "Action"
        AlertTableRow("Threshold") = "Threshold"
        AlertTableRow("ResetThreshold") = "ResetThreshold"
        AlertTableRow("Limit") = "Limit"
        AlertTableRow("EmailName") = "Email Account Descr"
        AlertTable.Rows.Add(AlertTableRow)

        ' Holds the last machine name read, so each alert is attached to the machine that comes
        ' before it in the file.
        Dim prevName As String = ""
        Using reader As XmlReader = XmlReader.Create(machinesXMLPath)
            While reader.Read
                ' Each row is built across several elements and added only at the last element of
                ' its group: a machine at deviationexclude, a colour at colorblue, an account at
                ' emailsmtpport, an alert at alertid. The file must keep that order, since a row
                ' started by name, colorname, emailname or alerttype is added only when its
                ' closing element is read.
                Select Case reader.Name
                    Case "name"
                        currReadString = reader.ReadString
                        PingTableRow = PingTable.NewRow
                        PingTableRow("Name") = currReadString
                        prevName = currReadString
                    Case "address"
                        currReadString = reader.ReadString
                        PingTableRow("Address") = currReadString
                        PingTableRow("OfflineSince") = Now()
                        PingTableRow("Sent") = "0"
                        PingTableRow("Reply") = "0"
                        ' The row is not added yet, so Rows.Count equals the index it will get;
                        ' for the first machine only the header exists, Count is 1, and its
                        ' address and round-trip slots are index 1, matching its grid row.
                        MachineListAddress(PingTable.Rows.Count) = currReadString
                        ' 999999 is the no-reply value until the first ping result for this
                        ' machine arrives.
                        MachineListRoundTrip(PingTable.Rows.Count) = 999999
                        ' The name is resolved once, at load, and the read waits while DNS
                        ' answers.
                        PingTableRow("IP") = GetIPfromHostname(currReadString)
                    Case "deviationexclude"
                        currReadString = reader.ReadString
                        PingTableRow("DeviationExclude") = currReadString
                        PingTable.Rows.Add(PingTableRow)
                    Case "colorname"
                        ColorTableRow = ColorTable.NewRow
                        ColorTableRow("Name") = reader.ReadString
                    Case "colorred"
                        ColorTableRow("Red") = Int(reader.ReadString)
                    Case "colorgreen"
                        ColorTableRow("Green") = Int(reader.ReadString)
                    Case "colorblue"
                        ColorTableRow("Blue") = Int(reader.ReadString)
                        ColorTable.Rows.Add(ColorTableRow)
                    Case "emailname"
                        currReadString = reader.ReadString
                        EmailTableRow = EmailTable.NewRow
                        EmailTableRow("EmailName") = currReadString
                    Case "emailfrom"
                        currReadString = reader.ReadString
                        EmailTableRow("EmailFrom") = currReadString
                        ' Every account also overwrites SendMailInfo, so after loading it holds
                        ' the values of the last account in the file.
                        SendMailInfo(0) = currReadString
                    Case "emailto"
                        currReadString = reader.ReadString
                        EmailTableRow("EmailTo") = currReadString
                        SendMailInfo(1) = currReadString
                    Case "emailserver"
                        currReadString = reader.ReadString
                        EmailTableRow("EmailServer") = currReadString
                        SendMailInfo(2) = currReadString
                    Case "emailpassword"
                        currReadString = reader.ReadString
                        ' The table keeps the decrypted password, and SetMailInfo later copies
                        ' that column into SendMailInfo.
                        EmailTableRow("EmailPassword") = Decrypt(currReadString)
                        SendMailInfo(4) = currReadString  'store encrypted
                    Case "emailusername"
                        currReadString = reader.ReadString
                        EmailTableRow("EmailUserName") = currReadString
                        SendMailInfo(3) = currReadString
                    Case "emailsmtpport"
                        currReadString = reader.ReadString
                        EmailTableRow("EmailSMTPPort") = currReadString
                        EmailTable.Rows.Add(EmailTableRow)
                        SendMailInfo(5) = currReadString
                    Case "alerttype"
                        AlertTableRow = AlertTable.NewRow
                        AlertTableRow("Name") = prevName
                        AlertTableRow("Type") = reader.ReadString
                    Case "alertaction"
                        AlertTableRow("Action") = reader.ReadString
                    Case "alertthreshold"
                        AlertTableRow("Threshold") = reader.ReadString
                    Case "alertresetthreshold"
                        AlertTableRow("ResetThreshold") = reader.ReadString
                    Case "alertlimit"
                        AlertTableRow("Limit") = reader.ReadString
                    Case "alertemailname"
                        AlertTableRow("EmailName") = reader.ReadString
                    Case "alertid"
                        AlertTableRow("ID") = reader.ReadString
                        AlertTableRow("OverThresholdSince") = Now()
                        AlertTableRow("Tripped") = False
                        AlertTable.Rows.Add(AlertTableRow)
                    Case "startminimized"
                        startMinimized = reader.ReadString
                    Case "devmode"
                        ' Only the exact lowercase text "true" turns dev mode on; "True" or "1"
                        ' leave it off.
                        If reader.ReadString = "true" Then
                            Devmode = True
                        Else
                            Devmode = False
                        End If
                End Select
            End While
        End Using 'Not disposing this will cause file in use on delete during setup
        DG.RowTemplate.Height = 15 'set tight, need to set before setting datasource!
        DG.DefaultCellStyle.Padding = New Padding(0, -3, 0, -3) 'Mono draws no text taller than its cell; .NET takes a negative padding as 0
        DG.DataSource = PingTable 'needs to be in for test
        ' Mono leaves the grid with no current row once the table is refilled; .NET moves to row 0.
        If DG.CurrentRow Is Nothing Then DG.CurrentCell = DG(0, 0)
        DrawDataGrid()

        ' PadHeight is the title bar and border height, so the form is sized to fit exactly the
        ' grid plus the options button.
        Dim PadHeight As Integer = Me.Height - Me.ClientSize.Height
        Me.Height = DG.Height + PadHeight + ButtonOptions.Height

        ' There is one thread per machine row, skipping the header. The row index goes into the
        ' thread's name because pingresult takes no argument and reads its index from there.
        For a As Integer = 1 To PingTable.Rows.Count - 1
            oOutputThread = New Thread(AddressOf pingresult)
            Try

                With oOutputThread
                    .Name = Str(a)
                    .Priority = ThreadPriority.BelowNormal
                    .IsBackground = True 'do this for terminate
                    .Start()
                End With

            Catch ThreadEx As Exception
                If Devmode = True Then MessageBox.Show(ThreadEx.Message)
            End Try
        Next

        'Start Service
        If startAsService = True Then
            Try
                ' Reading Status throws if no service by that name exists, which sends control to
                ' the catch that installs it.
                Dim service As New ServiceController("SymeVia Monitor Service")
                If service.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    service.Start()
                End If
            Catch generalEx As Exception
                ' The install and start run on a background thread so the form is not held while
                ' the external tools run.
                oOutputThread = New Thread(AddressOf InstallService)
                Try

                    With oOutputThread
                        .Name = Now.ToString + "installService"
                        .Priority = ThreadPriority.BelowNormal
                        .IsBackground = True 'do this for terminate
                        .Start()
                    End With

                Catch ThreadEx As Exception
                    If Devmode = True Then MessageBox.Show(ThreadEx.Message)
                End Try
            End Try
        End If
        'Start Service

        PingTimer.Interval = PingInterval
        webmonitorExporterThread = New Threading.Thread(AddressOf WriteWebMonitor)
        ' The timer starts last, after the tables and arrays are filled.
        PingTimer.Start()
    End Sub

    ''' <summary>
    ''' Returns the first address DNS lists for the name, or the text "Unknown" on any failure,
    ''' including an empty address list, whose index 0 throws.
    ''' </summary>
    Public Function GetIPfromHostname(ByVal input As String) As String
        Try
            Dim myDNSHostEntry As System.Net.IPHostEntry = Dns.GetHostByName(input)
            Return myDNSHostEntry.AddressList(0).ToString()
        Catch
            Return "Unknown"
        End Try
    End Function

    ''' <summary>
    ''' Runs two steps, each in its own Try, so a failed install still tries to start the service;
    ''' the output of each step is shown only in dev mode.
    ''' </summary>
    Private Sub InstallService()
        Try 'use installutil, the net framework installation utility tool to install service
            Dim myprocess As New Process()
            myprocess.StartInfo.FileName = Environment.GetEnvironmentVariable("SystemRoot") + "\Microsoft.NET\Framework\v2.0.50727\InstallUtil.exe"
            ' The path is quoted because the file name contains spaces; the service executable is
            ' expected in this program's base directory.
            myprocess.StartInfo.Arguments = """" + AppDomain.CurrentDomain.BaseDirectory + "SymeVia Monitor Service.exe" + """"

            myprocess.StartInfo.UseShellExecute = False 'here is the whole issue!, must disable this for this to work!!!
            myprocess.StartInfo.CreateNoWindow = True
            myprocess.StartInfo.RedirectStandardInput = False
            myprocess.StartInfo.RedirectStandardOutput = True
            myprocess.Start()
            Dim mystreamreader As StreamReader = myprocess.StandardOutput
            ' The output is read before the wait, so a full pipe cannot hold the child. It is only
            ' shown in dev mode; otherwise it is discarded.
            Dim myoutput As String = mystreamreader.ReadToEnd()
            myprocess.WaitForExit()
            If Devmode = True Then MessageBox.Show(myoutput)

        Catch oops As Exception
            If Devmode = True Then MessageBox.Show(Err.GetException.Message)
        End Try
        'start service
        Try
            Dim myprocess As New Process()
            myprocess.StartInfo.FileName = "net"
            ' Runs the system net command to start the service by its quoted display name.
            myprocess.StartInfo.Arguments = "start " + """" + "SymeVia Monitor Service" + """"
            myprocess.StartInfo.UseShellExecute = False 'here is the whole issue!, must disable this for this to work!!!
            myprocess.StartInfo.CreateNoWindow = True
            myprocess.StartInfo.RedirectStandardInput = False
            myprocess.StartInfo.RedirectStandardOutput = True
            myprocess.Start()
            Dim mystreamreader As StreamReader = myprocess.StandardOutput
            Dim myoutput As String = mystreamreader.ReadToEnd()
            myprocess.WaitForExit()
            If Devmode = True Then MessageBox.Show(myoutput)
        Catch oops As Exception
            If Devmode = True Then MessageBox.Show(Err.GetException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on its own thread, once per machine row, and stores one round-trip time in milliseconds
    ''' for that row.
    ''' </summary>
    Private Sub pingresult()
        Dim selectRow As Integer
        Dim oPingSender As New Ping()
        Dim oPingResponse As PingReply
        Try
            ' The name was set in initTable to the row number, which is also the index into both
            ' arrays.
            selectRow = Int(Threading.Thread.CurrentThread.Name)
            oPingResponse = oPingSender.Send(MachineListAddress(selectRow))
            ' Every status but Success is stored as 999999.
            If oPingResponse.Status = IPStatus.Success Then
                ' A successful reply is capped at the no-reply value; for example, a 12 ms reply
                ' stores 12, and anything over 999999 stores 999999.
                If oPingResponse.RoundtripTime > 999999 Then
                    MachineListRoundTrip(selectRow) = 999999
                    Exit Sub
                End If
                MachineListRoundTrip(selectRow) = oPingResponse.RoundtripTime
                Exit Sub
            End If
            MachineListRoundTrip(selectRow) = 999999

        Catch oops As Exception
            If Devmode = True Then MessageBox.Show(Err.GetException.Message)
            ' If reading the name failed, selectRow is still 0, so the value lands in the header
            ' slot.
            MachineListRoundTrip(selectRow) = 999999
        End Try

    End Sub

    ''' <summary>
    ''' Uses the given array, or the shared one when none is passed; SetMailInfo fills only indices
    ''' 0 to 5, so the subject at 6 and the body at 7 must be set before the call.
    ''' </summary>
    Sub SendMail(Optional ByVal MailInfo As Object = Nothing)
        ' A thread is handed its own copy, as the next alert of the tick fills SendMailInfo anew.
        Dim SendMailInfo() As String = If(MailInfo, Me.SendMailInfo)
        Dim oMsg As New System.Net.Mail.MailMessage
        oMsg.IsBodyHtml = True
        oMsg.From = New System.Net.Mail.MailAddress(SendMailInfo(0)) 'From
        oMsg.To.Add(SendMailInfo(1)) 'To
        oMsg.Subject = SendMailInfo(6)  'Subject
        oMsg.Body = SendMailInfo(7) 'Body

        Dim smtp As New System.Net.Mail.SmtpClient(SendMailInfo(2)) 'SMTPServer 
        ' SetMailInfo writes "" for a missing user name, so such accounts send with no
        ' credentials.
        If SendMailInfo(3) <> "" Then
            smtp.Credentials = New System.Net.NetworkCredential(SendMailInfo(3), SendMailInfo(4))
        End If 'UserName,Pwd not all servers require this
        ' The stored port text, such as "587", becomes the client's integer port.
        smtp.Port = CInt(SendMailInfo(5)) 'SMTPPort
        Try
            smtp.Send(oMsg)
            oMsg.Dispose()
            smtp = Nothing
        Catch ex As Exception
            ' A failed send shows a message, and releases the message and the client too.
            MessageBox.Show(ex.Message)
            oMsg.Dispose()
            smtp.Dispose()
        End Try
    End Sub

    Public Sub SetMailInfo(ByVal ServerName As String)
        'this function will find the matching smtp server based on passed in server Name
        'and copy its values to send mail object
        'SendMailInfo = {From, To, SMTPServer, UserName, Pwd, SMTPPort, Subject, Body}

        'reading data from the datatable
        For a As Integer = 1 To EmailTable.Rows.Count - 1
            ' Starts at row 1 to skip the header. If several accounts share the name, the last one
            ' wins; if none match, SendMailInfo is left as it was.
            EmailTableRow = EmailTable.Rows(a)
            If EmailTableRow("EmailName") = ServerName Then
                SendMailInfo(0) = EmailTableRow("EmailFrom")
                SendMailInfo(1) = EmailTableRow("EmailTo")
                SendMailInfo(2) = EmailTableRow("EmailServer")
                If EmailTableRow("EmailUserName") Is DBNull.Value Then
                    SendMailInfo(3) = "" 'so that matches above condition
                Else
                    SendMailInfo(3) = EmailTableRow("EmailUserName")
                End If
                ' A missing password becomes "" rather than DBNull, so the array always holds
                ' strings.
                If EmailTableRow("EmailPassword") Is DBNull.Value Then
                    SendMailInfo(4) = "" 'so that matches above condition
                Else
                    SendMailInfo(4) = EmailTableRow("EmailPassword")
                End If
                ' Subject and body at indices 6 and 7 are not touched here.
                SendMailInfo(5) = EmailTableRow("EmailSMTPPort")
            End If 'found matching smtp server
        Next

    End Sub

    Private Sub ButtonOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOptions.Click
        ' Opens the options dialog modally, so this form waits until it closes.
        Options.ShowDialog()
    End Sub

End Class
