Imports System.Reflection

''' <summary>The tray menu, Send Test Email and the default graph.</summary>
Public Class JoinTests

    ''' <summary>
    ''' Reads a non-public instance property of the main window by reflection and returns it as
    ''' Object, so callers reach members such as Visible and PerformClick through late binding; a
    ''' name with no matching property leaves GetProperty returning Nothing, and the GetValue call
    ''' then fails.
    ''' </summary>
    Private Shared Function Member(ByVal Window As Global.SymeVia.Main, ByVal Name As String) As Object
        Return GetType(Global.SymeVia.Main).GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Window)
    End Function

    <Fact>
    Public Sub TheTrayMenuShowsTheMinimizedWindowAgainAndExitsFromTheTray()
        OnUI(Sub()
                 StartProgram(Sub(Settings) SetSetting(Settings, "minimizetotray", "true"))
                 Dim Window As Global.SymeVia.Main = Forms.Main
                 ' Captures each visible column's name, width and alignment, plus the number of
                 ' fully shown rows, so the layout before minimizing can be compared as one string
                 ' with the layout after the window is restored from the tray.
                 Dim Layout As Func(Of String) = Function() String.Join(", ", Window.DG.Columns.Cast(Of DataGridViewColumn).Where(Function(Column) Column.Visible).Select(Function(Column) Column.Name & "/" & Column.Width & "/" & Column.DefaultCellStyle.Alignment.ToString())) & "; rows shown " & Window.DG.DisplayedRowCount(False)
                 Dim Before As String = Layout()
                 Window.WindowState = FormWindowState.Minimized
                 ' With minimizetotray set, minimizing takes the window off the taskbar; WaitFor
                 ' polls because the change may follow the minimize only after later events.
                 Assert.True(WaitFor(Function() Not Window.ShowInTaskbar))
                 Assert.True(Member(Window, "trayIcon").Visible)
                 Member(Window, "menuItemShow").PerformClick()
                 Assert.True(WaitFor(Function() Window.ShowInTaskbar))
                 Assert.Equal(FormWindowState.Normal, Window.WindowState)
                 Assert.False(Member(Window, "trayIcon").Visible)
                 Assert.Equal(Before, Layout())
                 ' The icon is kept in a local so it can still be checked after Exit has disposed
                 ' the window.
                 Dim TrayIcon As NotifyIcon = Member(Window, "trayIcon")
                 Window.WindowState = FormWindowState.Minimized
                 Assert.True(WaitFor(Function() Not Window.ShowInTaskbar))
                 Member(Window, "menuItemExit").PerformClick()
                 Assert.True(Window.IsDisposed)
                 ' Disposed with the window, the icon leaves the tray and lets go of its icon.
                 Assert.Null(TrayIcon.Icon)
             End Sub)
    End Sub

    <Fact>
    Public Sub StartedMinimizedToTheTrayTheWindowComesBackByShow()
        OnUI(Sub()
                 StartProgram(Sub(Settings)
                                  SetSetting(Settings, "startminimized", "true")
                                  SetSetting(Settings, "minimizetotray", "true")
                              End Sub)
                 Dim Window As Global.SymeVia.Main = Forms.Main
                 ' With the licence refused, startup shows the revoked-licence message and then
                 ' opens Options, in that order, before the tray icon is checked.
                 Assert.Equal({"Your license has been revoked. Please contact Zenbenex Computer Services Inc. for more information.", "Options"}, Shown)
                 ' Starting minimized with minimizetotray set goes straight to the tray, so the
                 ' icon shows and the taskbar button does not.
                 Assert.True(WaitFor(Function() Member(Window, "trayIcon").Visible))
                 Assert.False(Window.ShowInTaskbar)
                 Member(Window, "menuItemShow").PerformClick()
                 Assert.True(WaitFor(Function() Window.ShowInTaskbar))
                 Assert.False(Member(Window, "trayIcon").Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub SendTestEmailSendsThroughTheSelectedAccount()
        OnUI(Sub()
                 StartProgram(Sub(Settings) AddXml(Settings, AccountXml("Local SMTP")))
                 ' Inside Options, the first click has no account row selected and must be
                 ' refused; only after row 1 is clicked does the second click send through that
                 ' account.
                 Answer("Options", Sub(Window)
                                       Dim Dialog As Global.SymeVia.Options = Window
                                       Dialog.HTMLExportSettings.SelectedTab = Dialog.EmailServers
                                       Dialog.ButtonSendTestEmail.PerformClick()
                                       RowClicked(Dialog.DGEmail, 1)
                                       Dialog.ButtonSendTestEmail.PerformClick()
                                       Dialog.Close()
                                   End Sub)
                 Forms.Main.ButtonOptions.PerformClick()
                 ' The refusal is the fourth entry shown.
                 Assert.Equal("Please make a selection first.", Shown(3))
                 ' The mail must reach the local SMTP account added at startup with the test
                 ' subject line.
                 Assert.True(MailReceived("Subject: SymeVia Monitor Test Email"))
             End Sub)
    End Sub

    <Fact>
    Public Sub ADefaultGraphChosenAloneIsSaved()
        OnUI(Sub()
                 StartProgram()
                 Answer("Options", Sub(Window)
                                       Dim Dialog As Global.SymeVia.Options = Window
                                       Dialog.HTMLExportSettings.SelectedTab = Dialog.TabGraphOptions
                                       ' The combo gets focus before its index changes, and
                                       ' nothing else on the tab is touched, so any save must come
                                       ' from this one choice.
                                       Dialog.ComboDefaultGraph.Focus()
                                       Dialog.ComboDefaultGraph.SelectedIndex = 1
                                       Dialog.Close()
                                   End Sub)
                 Forms.Main.ButtonOptions.PerformClick()
                 ' Index 1 of the list is the second heartbeat machine, and that name is what gets
                 ' stored.
                 Assert.Equal("Secondary Heartbeat", Setting("defaultgraph"))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheDefaultGraphListsEachMachineOnceWhenOptionsOpensAgain()
        OnUI(Sub()
                 StartProgram()
                 Dim Listed As New List(Of Object)
                 ' Options is opened twice: the first pass fills nothing and the second fills the
                 ' list, so only the second opening's items are compared, and each machine must
                 ' appear once rather than being added again.
                 InOptions(Function(Dialog) Dialog.TabGraphOptions, Sub(Dialog) Listed.Clear())
                 InOptions(Function(Dialog) Dialog.TabGraphOptions, Sub(Dialog) Listed.AddRange(Dialog.ComboDefaultGraph.Items.Cast(Of Object)))
                 Assert.Equal({"Primary Heartbeat", "Secondary Heartbeat"}, Listed)
             End Sub)
    End Sub

End Class
