Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs SymeVia Monitor for the tests on one UI thread, as the program itself runs: Visual Basic
''' keeps the default form instances (Main, Options, Log, ...) per thread. It answers the modal
''' windows the program opens, and starts the program afresh behind the refused licence.
''' </summary>
Friend Module Program

    ''' <summary>What each modal window said, in order: a message box's text, else the title.</summary>
    Public Shown As New List(Of String)
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly SmtpLog As String = Environment.GetEnvironmentVariable("SYMEVIA_SMTP_LOG")
    Public ReadOnly FtpRoot As String = Environment.GetEnvironmentVariable("SYMEVIA_FTP_ROOT")
    Private Pump As Control
    Private Handlers As New Dictionary(Of String, Action(Of Form))
    Private Handling As New List(Of Form)
    Private HandlerFailure As ExceptionDispatchInfo
    Private AlertID As Integer = 100
    Private ReadOnly TickMethod As MethodInfo = GetType(Windows.Forms.Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance)

    Public ReadOnly Property Forms As Global.SymeVia.My.MyProject.MyForms
        Get
            Return Global.SymeVia.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Runs Action on the UI thread and passes on what failed there. A UI thread that hangs fails
    ''' the test after a minute and is left behind; the next test starts on a new one.
    ''' </summary>
    Public Sub OnUI(ByVal Action As Action)
        If Pump Is Nothing Then StartPump()
        Dim Failure As ExceptionDispatchInfo = Nothing
        Dim Done As IAsyncResult = Pump.BeginInvoke(New MethodInvoker(Sub()
                                                                          Handlers.Clear()
                                                                          HandlerFailure = Nothing
                                                                          Try
                                                                              Action()
                                                                          Catch ex As Exception
                                                                              Failure = ExceptionDispatchInfo.Capture(ex)
                                                                          End Try
                                                                          If HandlerFailure IsNot Nothing Then Failure = HandlerFailure
                                                                      End Sub))
        If Not Done.AsyncWaitHandle.WaitOne(60000) Then
            Pump = Nothing
            Throw New TimeoutException("The program hung.")
        End If
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    Private Sub StartPump()
        Environment.CurrentDirectory = Folder
        Dim Ready As New ManualResetEvent(False)
        Dim UIThread As New Thread(Sub()
                                       ' An exception the program leaves unhandled fails the test, in place of Mono's dialog.
                                       AddHandler Application.ThreadException, Sub(Source, Failure) If HandlerFailure Is Nothing Then HandlerFailure = ExceptionDispatchInfo.Capture(Failure.Exception)
                                       Pump = New Control()
                                       Dim Handle As IntPtr = Pump.Handle
                                       Dim Answerer As New Windows.Forms.Timer With {.Interval = 50}
                                       AddHandler Answerer.Tick, AddressOf AnswerModal
                                       Answerer.Start()
                                       Ready.Set()
                                       Application.Run()
                                   End Sub)
        UIThread.SetApartmentState(ApartmentState.STA)
        UIThread.IsBackground = True
        UIThread.Start()
        Ready.WaitOne()
    End Sub

    ''' <summary>
    ''' Hands each modal window that opens to the test's handler for its title, else accepts it
    ''' (OK, Yes, Save) or closes it. Handlers run from the window's own message loop.
    ''' </summary>
    Private Sub AnswerModal(ByVal sender As Object, ByVal e As EventArgs)
        Handling.RemoveAll(Function(Window) Not Window.Visible)
        For Each Window As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Window.Modal And Window.Visible And Not Handling.Contains(Window) Then
                Handling.Add(Window)
                Dim MessageText As FieldInfo = Window.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Shown.Add(If(MessageText Is Nothing, Window.Text, MessageText.GetValue(Window)))
                Dim Handler As Action(Of Form) = AddressOf Accept
                If Handlers.ContainsKey(Window.Text) Then
                    Handler = Handlers(Window.Text)
                    Handlers.Remove(Window.Text)
                End If
                Window.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             Handler(Window)
                                                         Catch ex As Exception
                                                             If HandlerFailure Is Nothing Then HandlerFailure = ExceptionDispatchInfo.Capture(ex)
                                                             Window.Close()
                                                         End Try
                                                         ' The window is closed now: if it opens again, it is answered again.
                                                         Handling.Remove(Window)
                                                     End Sub))
            End If
        Next
    End Sub

    ''' <summary>The next modal window titled Title goes to Handler, which closes it.</summary>
    Public Sub Answer(ByVal Title As String, ByVal Handler As Action(Of Form))
        Handlers(Title) = Handler
    End Sub

    Public Sub Accept(ByVal Window As Form)
        If Window.AcceptButton IsNot Nothing Then
            Window.AcceptButton.PerformClick()
        Else
            Window.Close()
        End If
    End Sub

    ''' <summary>A file dialog given FileName and accepted.</summary>
    Public Function ChooseFile(ByVal FileName As String) As Action(Of Form)
        Return Sub(Window)
                   FindAll(Of ComboBox)(Window).First(Function(Box) Box.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                   Accept(Window)
               End Sub
    End Function

    Public Function FindAll(Of T As Control)(ByVal Parent As Control) As List(Of T)
        Dim Found As New List(Of T)
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is T Then Found.Add(Child)
            Found.AddRange(FindAll(Of T)(Child))
        Next
        Return Found
    End Function

    ''' <summary>On the UI thread: lets the program run until Condition holds, at most Milliseconds.</summary>
    Public Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 5000) As Boolean
        Dim Deadline As DateTime = Now.AddMilliseconds(Milliseconds)
        Do Until Condition()
            If Now > Deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Public Sub Pause(ByVal Milliseconds As Integer)
        WaitFor(Function() False, Milliseconds)
    End Sub

    ''' <summary>
    ''' Starts the program afresh, as its start command does, from the shipped settings as Setup
    ''' changes them and the shipped, empty log; it runs on behind the licence refusal. On the UI
    ''' thread.
    ''' </summary>
    Public Sub StartProgram(Optional ByVal Setup As Action(Of XmlDocument) = Nothing)
        Forms.Add = Nothing
        Forms.LogOptions = Nothing
        Forms.Log = Nothing
        Forms.OptionsColors = Nothing
        Forms.Options = Nothing
        Forms.Main = Nothing
        Dim Settings As New XmlDocument
        Settings.Load(Path.Combine(Folder, "shipped", "machines.xml"))
        If Setup IsNot Nothing Then Setup(Settings)
        Settings.Save(Path.Combine(Folder, "machines.xml"))
        File.Copy(Path.Combine(Folder, "shipped", "log.xml"), Path.Combine(Folder, "log.xml"), True)
        Shown.Clear()
        Forms.Main.Show()
        ' The first pings, started by initTable, answer before the first tick reads them.
        Pause(300)
    End Sub

    Public Sub SetSetting(ByVal Settings As XmlDocument, ByVal Name As String, ByVal Value As String)
        Settings.SelectSingleNode("/clients/" & Name).InnerText = Value
    End Sub

    ''' <summary>Appends markup, such as a client or an e-mail account, to the settings.</summary>
    Public Sub AddXml(ByVal Settings As XmlDocument, ByVal Markup As String)
        Dim Fragment As XmlDocumentFragment = Settings.CreateDocumentFragment()
        Fragment.InnerXml = Markup
        Settings.DocumentElement.AppendChild(Fragment)
    End Sub

    Public Function ClientXml(ByVal Name As String, ByVal Address As String, ByVal ParamArray Alerts As String()) As String
        Return "<client><name>" & Name & "</name><address>" & Address & "</address><deviationexclude>false</deviationexclude>" & String.Join("", Alerts) & "</client>"
    End Function

    Public Function AlertXml(ByVal Type As String, ByVal Action As String, ByVal Threshold As Integer, Optional ByVal Reset As Integer = 0, Optional ByVal Limit As Integer = 0, Optional ByVal Account As String = "") As String
        AlertID += 1
        Return "<alert><alerttype>" & Type & "</alerttype><alertaction>" & Action & "</alertaction><alertthreshold>" & Threshold & "</alertthreshold><alertresetthreshold>" & Reset & "</alertresetthreshold><alertlimit>" & Limit & "</alertlimit><alertemailname>" & Account & "</alertemailname><alertid>" & AlertID & "</alertid></alert>"
    End Function

    ''' <summary>An e-mail account for the SMTP server on this machine.</summary>
    Public Function AccountXml(ByVal Name As String, Optional ByVal Recipient As String = "admin@localhost") As String
        Return "<email><emailname>" & Name & "</emailname><emailfrom>monitor@localhost</emailfrom><emailto>" & Recipient & "</emailto><emailserver>127.0.0.1</emailserver><emailsmtpport>2525</emailsmtpport></email>"
    End Function

    ''' <summary>One tick of the ping timer, raised as the timer raises it, then time for its pings.</summary>
    Public Sub Tick(Optional ByVal Times As Integer = 1)
        For Counter As Integer = 1 To Times
            TickMethod.Invoke(Forms.Main.PingTimer, New Object() {EventArgs.Empty})
            Pause(300)
        Next
    End Sub

    Public Function RowIndex(ByVal Name As String) As Integer
        For Index As Integer = 1 To Forms.Main.PingTable.Rows.Count - 1
            If Forms.Main.PingTable.Rows(Index)("Name") = Name Then Return Index
        Next
        Return -1
    End Function

    Public Function Row(ByVal Name As String) As DataRow
        Return Forms.Main.PingTable.Rows(RowIndex(Name))
    End Function

    ''' <summary>The alert log's entries as "name: event".</summary>
    Public Function LogEvents() As List(Of String)
        Dim Log As New XmlDocument
        Log.Load(Path.Combine(Folder, "log.xml"))
        Return Log.SelectNodes("/log/logentry").Cast(Of XmlNode).Select(Function(Entry) Entry("name").InnerText & ": " & Entry("event").InnerText).ToList()
    End Function

    ''' <summary>Waits until the SMTP server on this machine has printed Text.</summary>
    Public Function MailReceived(ByVal Text As String) As Boolean
        Return WaitFor(Function() File.Exists(SmtpLog) AndAlso File.ReadAllText(SmtpLog).Contains(Text), 10000)
    End Function

    ''' <summary>Text typed into a box: it has the focus, as the program's handlers ask.</summary>
    Public Sub Typed(ByVal Box As Control, ByVal Text As String)
        Box.Focus()
        Box.Text = Text
    End Sub

    ''' <summary>A check box clicked: it takes the focus and changes.</summary>
    Public Sub Clicked(ByVal Box As CheckBox)
        Box.Focus()
        Box.Checked = Not Box.Checked
    End Sub

    ''' <summary>Opens Options from the main window on a tab, lets Use work in it, and closes it.</summary>
    Public Sub InOptions(ByVal Tab As Func(Of Global.SymeVia.Options, TabPage), ByVal Use As Action(Of Global.SymeVia.Options))
        Answer("Options", Sub(Window)
                              Dim Dialog As Global.SymeVia.Options = Window
                              Dialog.HTMLExportSettings.SelectedTab = Tab(Dialog)
                              Use(Dialog)
                              Dialog.Close()
                          End Sub)
        Forms.Main.ButtonOptions.PerformClick()
    End Sub

    ''' <summary>A grid row clicked, as DataGridView raises it.</summary>
    Public Sub RowClicked(ByVal Grid As DataGridView, ByVal Index As Integer)
        Grid.CurrentCell = Grid(0, Index)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {EventArgs.Empty})
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {New DataGridViewCellEventArgs(0, Index)})
    End Sub

    ''' <summary>Text as machines.xml stores its templates and FTP log-in.</summary>
    Public Function Stored(ByVal Text As String) As String
        Return Convert.ToBase64String(Text.Select(Function(Letter) CByte(AscW(Letter))).ToArray())
    End Function

    Public Function BackColor(ByVal Name As String) As Integer
        Return Forms.Main.DG.Rows(RowIndex(Name)).DefaultCellStyle.BackColor.ToArgb()
    End Function

    ''' <summary>machines.xml as the program has saved it.</summary>
    Public Function SavedSettings() As XmlDocument
        Dim Settings As New XmlDocument
        Settings.Load(Forms.Main.machinesXMLPath)
        Return Settings
    End Function

    Public Function Setting(ByVal Name As String) As String
        Return SavedSettings().SelectSingleNode("/clients/" & Name).InnerText
    End Function

End Module
