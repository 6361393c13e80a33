Imports System.Text.RegularExpressions

''' <summary>The monitoring tick: statistics, alerts, heartbeats, e-mail and the web export.</summary>
Public Class TickTests

    <Fact>
    Public Sub TicksGiveTheIPsAndStatisticsOfAnAnsweringAndAnUnresolvableHost()
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  AddXml(Settings, ClientXml("Local", "localhost"))
                                  AddXml(Settings, ClientXml("Gone", "gone.invalid"))
                              End Sub)
                 ' The hourly look-up fills in the IPs left empty. The grid shows PingTable, and
                 ' Mono's grid breaks when another thread changes it.
                 Dim Writers As New List(Of Threading.Thread)
                 ' An empty string and DBNull both count as missing IPs for the look-up to fill.
                 Row("Local")("IP") = ""
                 Row("Gone")("IP") = DBNull.Value
                 ' Records the thread of each IP write, so the test can check below that every
                 ' write ran on the test's own thread.
                 AddHandler Forms.Main.PingTable.ColumnChanged, Sub(Source, Change) If Change.Column.ColumnName = "IP" Then Writers.Add(Threading.Thread.CurrentThread)
                 ' Setting this two hours back makes the hourly look-up due on the next tick.
                 Forms.Main.UpdateIPLast = Now.AddHours(-2)
                 Tick(2)
                 Assert.True(WaitFor(Function() Writers.Count = 2))
                 ' A name that won't resolve gets "Unknown" rather than staying empty.
                 Assert.Equal({"127.0.0.1", "Unknown"}, {Row("Local")("IP"), Row("Gone")("IP")})
                 Assert.All(Writers, Sub(Writer) Assert.Same(Threading.Thread.CurrentThread, Writer))
                 Dim Local As DataRow = Row("Local")
                 For Each Column As String In {"Curr", "Avg", "Min", "Max"}
                     ' Each time is a space, one to three digits and "ms".
                     Assert.Matches("^ \d{1,3}ms$", Local(Column))
                 Next
                 ' Two ticks give two pings sent and two replies, so loss shows as 0.00%.
                 Assert.Equal({" 2", " 2", "0.00%"}, {Local("Sent"), Local("Reply"), Local("Lost")})
                 Dim Gone As DataRow = Row("Gone")
                 ' An offline host's Curr cell holds a colon-separated count instead of a time.
                 Assert.Matches("^ 0: 0: 0: \d+$", Gone("Curr"))
                 ' With no replies, Avg and Min stay at 999999ms and Max at 0ms, and loss prints
                 ' as 100% without decimals.
                 Assert.Equal({" 999999ms", " 999999ms", " 0ms", " 2", " 0", " 100%"}, {Gone("Avg"), Gone("Min"), Gone("Max"), Gone("Sent"), Gone("Reply"), Gone("Lost")})
             End Sub)
    End Sub

    <Fact>
    Public Sub AnOfflineHostIsColouredAndLoggedUntilItAnswersAgain()
        OnUI(Sub()
                 ' The name holds an ampersand, which the log keeps as text.
                 StartProgram(Sub(Settings) AddXml(Settings, ClientXml("R&amp;D", "gone.invalid", AlertXml("offline", "visual", 0), AlertXml("offline", "log", 0))))
                 Tick()
                 ' A tripped offline visual alert paints the row red.
                 Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), BackColor("R&D"))
                 Assert.Equal({"R&D: Offline"}, LogEvents())
                 ' Pointing the row at the loopback address lets the next pings answer; two ticks
                 ' pass before the Online entry is checked.
                 Row("R&D")("Address") = "127.0.0.1"
                 Tick(2)
                 Assert.Equal({"R&D: Offline", "R&D: Online"}, LogEvents())
                 ' Once the host is online, its row returns to black.
                 Assert.Equal(Color.Black.ToArgb(), BackColor("R&D"))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnOfflineSoundAlertTripsAndTheProgramRunsOn()
        OnUI(Sub()
                 StartProgram(Sub(Settings) AddXml(Settings, ClientXml("Gone", "gone.invalid", AlertXml("offline", "sound", 0))))
                 Tick()
                 ' The sound loads on a pool thread: a file it can't find there ends the program.
                 Pause(1000)
                 ' The program is still running after the pause, and the alert is marked as
                 ' tripped.
                 Assert.True(Forms.Main.AlertTable.Select("Name = 'Gone'")(0)("Tripped"))
             End Sub)
    End Sub

    <Fact>
    Public Sub TrippedLatencyAlertsGiveTheirGradientColour()
        OnUI(Sub()
                 ' Two of three visual latency alerts trip: half way from latency1row to latency2row.
                 StartProgram(Sub(Settings) AddXml(Settings, ClientXml("Local", "127.0.0.1", AlertXml("latency", "visual", 0), AlertXml("latency", "visual", 0), AlertXml("latency", "visual", 100000, 90000))))
                 Tick()
                 Assert.Equal(Color.FromArgb(255, 210, 0).ToArgb(), BackColor("Local"))
             End Sub)
    End Sub

    <Fact>
    Public Sub PacketLossAboveTheThresholdIsColouredAndLogged()
        OnUI(Sub()
                 ' Both loss alerts trip above 10%, and the log entry reports that threshold.
                 StartProgram(Sub(Settings) AddXml(Settings, ClientXml("Flaky", "flaky.invalid", AlertXml("packetloss", "visual", 10, 5), AlertXml("packetloss", "log", 10, 5))))
                 ' The first tick's ping to an unresolvable name is lost. After the address
                 ' changes, two more pings answer, so loss is one in three, which is above 10%.
                 Tick()
                 Row("Flaky")("Address") = "127.0.0.1"
                 Tick(2)
                 Assert.Equal(Color.FromArgb(135, 206, 250).ToArgb(), BackColor("Flaky"))
                 Assert.Equal({"Flaky: Loss above:  10%"}, LogEvents())
             End Sub)
    End Sub

    <Fact>
    Public Sub WithBothHeartbeatsDownTheOtherRowsTakeTheGlobalColours()
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  ' Both heartbeats point at names that never resolve, so both
                                  ' fail together.
                                  Settings.SelectSingleNode("/clients/client[name='Primary Heartbeat']/address").InnerText = "primary.invalid"
                                  Settings.SelectSingleNode("/clients/client[name='Secondary Heartbeat']/address").InnerText = "secondary.invalid"
                                  AddXml(Settings, ClientXml("Local", "127.0.0.1"))
                              End Sub)
                 Tick(2)
                 ' With both heartbeats down, Local takes the grey global colour even though it
                 ' answers.
                 Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), BackColor("Local"))
                 ' The outage is logged once for the heartbeats, not once per machine.
                 Assert.Equal({"Heartbeat: Not Responding"}, LogEvents())
                 ' One heartbeat answering again is enough to end the global state.
                 Row("Primary Heartbeat")("Address") = "localhost"
                 Tick(3)
                 Assert.Equal({"Heartbeat: Not Responding", "Heartbeat: Responding Again"}, LogEvents())
                 Assert.Equal(Color.Black.ToArgb(), BackColor("Local"))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnOfflineEmailAlertReachesTheSmtpServerWithItsTemplateFilledIn()
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  ' The template uses %name, %address and %timelimit. With a limit
                                  ' of 0, the last one becomes " 0 seconds", which gives the
                                  ' subject checked below.
                                  SetSetting(Settings, "offlineemailsubject", Stored("%name at %address offline for %timelimit"))
                                  AddXml(Settings, AccountXml("Local SMTP"))
                                  ' The alert names its account, which AccountXml adds just above.
                                  AddXml(Settings, ClientXml("Mailed", "mailed.invalid", AlertXml("offline", "email", 0, Account:="Local SMTP")))
                              End Sub)
                 Tick()
                 Assert.True(MailReceived("Subject: Mailed at mailed.invalid offline for  0 seconds"))
             End Sub)
    End Sub

    <Fact>
    Public Sub TwoEmailAlertsOfOneTickEachSendTheirOwnMessage()
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  AddXml(Settings, AccountXml("Local SMTP"))
                                  ' Both alerts use threshold 0, so the latency alert trips on the
                                  ' reply and the offline alert trips on the failed name in the
                                  ' same tick; each must reach the server as its own message.
                                  AddXml(Settings, ClientXml("Web Server", "127.0.0.1", AlertXml("latency", "email", 0, Account:="Local SMTP")))
                                  AddXml(Settings, ClientXml("Gone Box", "gone.invalid", AlertXml("offline", "email", 0, Account:="Local SMTP")))
                              End Sub)
                 Tick()
                 Assert.True(MailReceived("Subject: Gone Box is offline"))
                 Assert.True(MailReceived("Subject: Web Server latency above  0ms"))
             End Sub)
    End Sub

    <Fact>
    Public Sub LossBackUnderItsResetThresholdIsMailedThroughTheAlertsOwnAccount()
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  AddXml(Settings, AccountXml("Loss Desk", "loss@localhost"))
                                  AddXml(Settings, AccountXml("Other Desk", "other@localhost"))
                                  AddXml(Settings, ClientXml("Steady", "127.0.0.1", AlertXml("packetloss", "email", 50, 40, Account:="Loss Desk")))
                              End Sub)
                 ' The loss alert has tripped, and another alert's e-mail filled the mail info since.
                 Forms.Main.AlertTable.Select("Name = 'Steady'")(0)("Tripped") = True
                 ' Mail info now holds Other Desk, so the reset mail can reach loss@localhost only
                 ' by taking the alert's own account.
                 Forms.Main.SetMailInfo("Other Desk")
                 ' Loss of 0% on the tripped alert is under its reset value of 40, which sends the
                 ' back-under mail.
                 Tick()
                 Assert.True(MailReceived("Subject: Steady packet loss  0%"))
             End Sub)
        ' The log is read after OnUI ends and split into messages on END MESSAGE. Single fails
        ' unless exactly one message carries this subject.
        Dim Mail As String = File.ReadAllText(SmtpLog).Split({"END MESSAGE"}, StringSplitOptions.None).Single(Function(Message) Message.Contains("Subject: Steady packet loss  0%"))
        ' The recipient is the Loss Desk address, not Other Desk's.
        Assert.Contains("To: loss@localhost", Mail)
    End Sub

    ''' <summary>The web monitor on, with its graph, exporting at every tick.</summary>
    Private Shared Sub WebMonitorOn(ByVal Settings As XmlDocument)
        SetSetting(Settings, "webmonitor", "true")
        SetSetting(Settings, "webmonitorinterval", "0")
        SetSetting(Settings, "webmonitorgraph", "true")
    End Sub

    <Fact>
    Public Sub TheWebStatusPageAndGraphAreWrittenToAFolder()
        ' A fresh folder per run ensures the files found below come from this test.
        Dim Web As String = Path.Combine(Path.GetTempPath(), "symevia-web-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Web)
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  WebMonitorOn(Settings)
                                  SetSetting(Settings, "webmonitorfilepath", Path.Combine(Web, "status.htm"))
                              End Sub)
                 Tick()
                 ' The test waits for the graph rather than checking at once, and reads the page
                 ' only after that.
                 Assert.True(WaitFor(Function() File.Exists(Path.Combine(Web, "status.png"))))
             End Sub)
        Dim Page As String = File.ReadAllText(Path.Combine(Web, "status.htm"))
        Assert.Contains("Primary Heartbeat", Page)
        Assert.Contains("src=""status.png""", Page)
        ' The same page is also written as ping.htm in Folder.
        Assert.Equal(Page, File.ReadAllText(Path.Combine(Folder, "ping.htm")))
        ' 0x89 is the first byte of the PNG signature, so the graph file is a PNG image.
        Assert.Equal(&H89, File.ReadAllBytes(Path.Combine(Web, "status.png"))(0))
    End Sub

    <Fact>
    Public Sub TheWebStatusPageAndGraphAreUploadedByFtp()
        ' The FTP path web/status.htm is relative to FtpRoot, so the upload lands in this folder.
        Dim Web As String = Path.Combine(FtpRoot, "web")
        Directory.CreateDirectory(Web)
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  WebMonitorOn(Settings)
                                  SetSetting(Settings, "webmonitoruploadmethod", "ftp")
                                  SetSetting(Settings, "webmonitorftpserver", "127.0.0.1")
                                  SetSetting(Settings, "webmonitorftpport", "2121")
                                  ' The credentials go in through Stored, as the subject template
                                  ' does in the mail test.
                                  SetSetting(Settings, "webmonitorftpusername", Stored("symevia"))
                                  SetSetting(Settings, "webmonitorftppassword", Stored("monitor"))
                                  SetSetting(Settings, "webmonitorftpfilepath", "web/status.htm")
                              End Sub)
                 Tick()
                 ' The FTP upload is given a 10000 ms wait.
                 Assert.True(WaitFor(Function() File.Exists(Path.Combine(Web, "status.png")), 10000))
             End Sub)
        ' The uploaded page refers to the graph by its file name.
        Assert.Contains("src=""status.png""", File.ReadAllText(Path.Combine(Web, "status.htm")))
    End Sub

End Class
