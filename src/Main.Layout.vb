' Reads the settings XML at machinesXMLPath into the form's shared fields: which grid columns
' show, alert, graph and web-monitor options, and start-up flags. It then lays out the grid, graph
' panel and four buttons to fit the client area. DrawDataGrid sets MinWindowWidth, which
' ScaleWindow divides by, so it has to run before ScaleWindow and ends by calling it and setting
' the ping timer. The Resize, Shown and tray-menu handlers move the window between the taskbar and
' the tray, and rerun DrawDataGrid when it comes back. SizeChanged rescales and redraws the graph
' only once initDone is True.
Imports System.Xml


Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Main_Resize can run this again after the form is set up. For that reason every value built
    ''' up below (minimum width, web width and column count, web column flags, mail texts) is reset
    ''' first. Without the reset, each call would add the column widths again.
    ''' </summary>
    Public Sub DrawDataGrid()
        Dim WebMonitorFilePath As String
        Dim WebMonitorFTPFilePath As String
        Dim WebMonitorUploadMethod As String
        Dim widx As Integer
        Dim xmlReader As XmlReader
        Dim i As Integer

        ' The base of 201 equals the 120 of column 0 plus the 80 of column 3, neither of which
        ' this method hides, plus one. Each table* element set to "true" adds the width
        ' ScaleWindow gives its column. For example, with only address and avg on, the total is
        ' 201 + 120 + 50 = 371.
        MinWindowWidth = 201

        DG.ClearSelection()
        DG.GridColor = GetColor("grid")
        ' Row 0 takes the header colour, so the grid's first data row is styled as its heading.
        DG.Rows.Item(0).DefaultCellStyle.ForeColor = GetColor("header")
        ' Columns 1 and 2 are left-aligned and columns 3 to 9 right-aligned; column 0 keeps the
        ' grid's default alignment.
        DG.Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG.Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns.Item(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' These texts are emptied so that an element missing from the file leaves an empty string,
        ' not the text read on an earlier call.
        OfflineAlertEmailSubject = ""
        OfflineAlertEmailBody = ""
        OnlineAlertEmailSubject = ""
        OnlineAlertEmailBody = ""
        LatencyAlertEmailSubject = ""
        LatencyAlertEmailBody = ""
        LatencyAlertEmailResetSubject = ""
        LatencyAlertEmailResetBody = ""
        SendMailInfo(4) = ""

        ' With no upload-method element, both paths stay empty, neither branch at the end runs,
        ' and WebMonitorFileName keeps its earlier value.
        WebMonitorFilePath = ""
        WebMonitorFTPFilePath = ""
        WebMonitorUploadMethod = ""

        ' Every web column starts out shown. The webtable* cases below only switch one off, and
        ' only when its value is exactly "false".
        For widx = 0 To WebMonitorColumns.Length - 1
            WebMonitorColumns(widx) = True
        Next

        ' The web table starts at 197 wide with 2 columns. Only an element that is present and not
        ' "false" adds to these. With all eight on, the width is 197 + 120 + 100 + 3×49 + 3×59 =
        ' 741 and the count is 10.
        WebMonitorWidth = 197
        WebMonitorColumnCount = 2

        ' A missing or unreadable file raises an exception here, after the resets above have
        ' already run.
        xmlReader = XmlReader.Create(machinesXMLPath)

        Using xmlReader
            ' Elements are matched by exact name wherever they sit in the document. Names not
            ' listed are skipped. Boolean settings compare their text with exactly "true", so
            ' "True" or " true" counts as false.
            Do While (xmlReader.Read())
                Select Case xmlReader.Name
                    Case "tableaddress"
                        ' A value of "true" shows the column and widens the minimum. Any other
                        ' value, including empty, hides the column and adds nothing.
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(1).Visible = True
                            MinWindowWidth = MinWindowWidth + 120
                        Else
                            DG.Columns.Item(1).Visible = False
                        End If
                    Case "tableip"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(2).Visible = True
                            MinWindowWidth = MinWindowWidth + 100
                        Else
                            DG.Columns.Item(2).Visible = False
                        End If
                    Case "tableavg"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(4).Visible = True
                            MinWindowWidth = MinWindowWidth + 50
                        Else
                            DG.Columns.Item(4).Visible = False
                        End If
                    Case "tablemin"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(5).Visible = True
                            MinWindowWidth = MinWindowWidth + 50
                        Else
                            DG.Columns.Item(5).Visible = False
                        End If
                    Case "tablemax"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(6).Visible = True
                            MinWindowWidth = MinWindowWidth + 50
                        Else
                            DG.Columns.Item(6).Visible = False
                        End If
                    Case "tablesent"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(7).Visible = True
                            MinWindowWidth = MinWindowWidth + 60
                        Else
                            DG.Columns.Item(7).Visible = False
                        End If
                    Case "tablereply"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(8).Visible = True
                            MinWindowWidth = MinWindowWidth + 60
                        Else
                            DG.Columns.Item(8).Visible = False
                        End If
                    Case "tablelost"
                        If xmlReader.ReadString() = "true" Then
                            DG.Columns.Item(9).Visible = True
                            MinWindowWidth = MinWindowWidth + 60
                        Else
                            DG.Columns.Item(9).Visible = False
                        End If

                    ' The alert, graph and tray flags all follow the same rule: exactly "true"
                    ' sets True, anything else sets False.
                    Case "offlinealertsound"
                        If xmlReader.ReadString() = "true" Then
                            OfflineAlertSound = True
                        Else
                            OfflineAlertSound = False
                        End If
                    Case "onlinealertsound"
                        If xmlReader.ReadString() = "true" Then
                            OnlineAlertSound = True
                        Else
                            OnlineAlertSound = False
                        End If
                    Case "offlinealertemail"
                        If xmlReader.ReadString() = "true" Then
                            OfflineAlertEmail = True
                        Else
                            OfflineAlertEmail = False
                        End If
                    Case "onlinealertemail"
                        If xmlReader.ReadString() = "true" Then
                            OnlineAlertEmail = True
                        Else
                            OnlineAlertEmail = False
                        End If

                    Case "latencyalertsound"
                        If xmlReader.ReadString() = "true" Then
                            LatencyAlertSound = True
                        Else
                            LatencyAlertSound = False
                        End If
                    Case "latencyalertoksound"
                        If xmlReader.ReadString() = "true" Then
                            LatencyAlertOKSound = True
                        Else
                            LatencyAlertOKSound = False
                        End If


                    Case "latencyalertemail"
                        If xmlReader.ReadString() = "true" Then
                            LatencyAlertEmail = True
                        Else
                            LatencyAlertEmail = False
                        End If
                    Case "latencyalertokemail"
                        If xmlReader.ReadString() = "true" Then
                            LatencyAlertOKEmail = True
                        Else
                            LatencyAlertOKEmail = False
                        End If

                    Case "lossalertsound"
                        If xmlReader.ReadString() = "true" Then
                            LossAlertSound = True
                        Else
                            LossAlertSound = False
                        End If
                    Case "lossalertoksound"
                        If xmlReader.ReadString() = "true" Then
                            LossAlertOKSound = True
                        Else
                            LossAlertOKSound = False
                        End If

                    Case "lossalertemail"
                        If xmlReader.ReadString() = "true" Then
                            LossAlertEmail = True
                        Else
                            LossAlertEmail = False
                        End If
                    Case "lossalertokemail"
                        If xmlReader.ReadString() = "true" Then
                            LossAlertOKEmail = True
                        Else
                            LossAlertOKEmail = False
                        End If

                    Case "deviationmode"
                        If xmlReader.ReadString() = "true" Then
                            deviationMode = True
                        Else
                            deviationMode = False
                        End If
                    Case "showgraph"
                        If xmlReader.ReadString() = "true" Then
                            ShowGraph = True
                        Else
                            ShowGraph = False
                        End If

                    Case "minimizetotray"
                        If xmlReader.ReadString() = "true" Then
                            MinimizeToTray = True
                        Else
                            MinimizeToTray = False
                        End If
                    Case "balloonalerts"
                        If xmlReader.ReadString() = "true" Then
                            BalloonAlerts = True
                        Else
                            BalloonAlerts = False
                        End If
                    ' CInt raises an exception for non-numeric text, and then the rest of the file
                    ' is not read. The value becomes PingTimer.Interval at the end, in
                    ' milliseconds, and a Forms Timer rejects an interval below 1.
                    Case "pinginterval"
                        PingInterval = CInt(xmlReader.ReadString())
                    Case "averagingperiod"
                        ' Int rounds down, so "7.9" gives 7, whereas CInt would round it to 8.
                        AvgSamplesMax = Int(xmlReader.ReadString())

                    Case "offlineemailsubject"
                        ' The mail texts are passed through Decrypt as they are read, so the
                        ' fields hold Decrypt's result, not the stored text.
                        OfflineAlertEmailSubject = Decrypt(xmlReader.ReadString())
                    Case "offlineemailbody"
                        OfflineAlertEmailBody = Decrypt(xmlReader.ReadString())
                    Case "onlineemailsubject"
                        OnlineAlertEmailSubject = Decrypt(xmlReader.ReadString())
                    Case "onlineemailbody"
                        OnlineAlertEmailBody = Decrypt(xmlReader.ReadString())
                    Case "latencyemailsubject"
                        LatencyAlertEmailSubject = Decrypt(xmlReader.ReadString())
                    Case "latencyemailbody"
                        LatencyAlertEmailBody = Decrypt(xmlReader.ReadString())
                    Case "latencyokemailsubject"
                        LatencyAlertEmailResetSubject = Decrypt(xmlReader.ReadString())
                    Case "latencyokemailbody"
                        LatencyAlertEmailResetBody = Decrypt(xmlReader.ReadString())
                    Case "lossemailsubject"
                        LossAlertEmailSubject = Decrypt(xmlReader.ReadString())
                    Case "lossemailbody"
                        LossAlertEmailBody = Decrypt(xmlReader.ReadString())
                    Case "lossokemailsubject"
                        LossAlertEmailResetSubject = Decrypt(xmlReader.ReadString())
                    Case "lossokemailbody"
                        LossAlertEmailResetBody = Decrypt(xmlReader.ReadString())

                    Case "webmonitorinterval"
                        ' Like pinginterval, these are converted with CInt and raise an exception
                        ' for non-numeric text.
                        WebMonitorInterval = CInt(xmlReader.ReadString())
                    Case "webmonitorpageinterval"
                        WebMonitorPageInterval = CInt(xmlReader.ReadString())
                    Case "webmonitorfilepath"
                        ' The two paths are kept in locals; they are used only to pick
                        ' WebMonitorFileName after the loop.
                        WebMonitorFilePath = xmlReader.ReadString()
                    Case "webmonitor"
                        If xmlReader.ReadString() = "true" Then
                            WebMonitor = True
                        Else
                            WebMonitor = False
                        End If
                    Case "defaultgraph"
                        ' The graph names are stored as read, with no check against known values.
                        defaultGraph = xmlReader.ReadString()
                    Case "webmonitorgraph"
                        If xmlReader.ReadString() = "true" Then
                            WebMonitorGraph = True
                        Else
                            WebMonitorGraph = False
                        End If
                    Case "webmonitorgraphheight"
                        WebMonitorGraphHeight = CInt(xmlReader.ReadString())
                    Case "webmonitorftpfilepath"
                        WebMonitorFTPFilePath = xmlReader.ReadString()
                    Case "webmonitoruploadmethod"
                        WebMonitorUploadMethod = xmlReader.ReadString()
                    Case "graphtype"
                        GraphType = xmlReader.ReadString()
                    Case "graphlinethickness"
                        GraphLineThickness = CInt(xmlReader.ReadString())
                    Case "graphlatencylimits"
                        If xmlReader.ReadString() = "true" Then
                            GraphLatencyLimits = True
                        Else
                            GraphLatencyLimits = False
                        End If
                    Case "graphmachineaverage"
                        If xmlReader.ReadString() = "true" Then
                            GraphMachineAverage = True
                        Else
                            GraphMachineAverage = False
                        End If
                    Case "graphmachinemovingaverage"
                        If xmlReader.ReadString() = "true" Then
                            GraphMachineMovingAverage = True
                        Else
                            GraphMachineMovingAverage = False
                        End If
                    Case "graphdeviationaverage"
                        If xmlReader.ReadString() = "true" Then
                            GraphDeviationAverage = True
                        Else
                            GraphDeviationAverage = False
                        End If
                    Case "graphdeviationmovingaverage"
                        If xmlReader.ReadString() = "true" Then
                            GraphDeviationMovingAverage = True
                        Else
                            GraphDeviationMovingAverage = False
                        End If

                    ' This inverts the table* rule: only exactly "false" hides a web column. Any
                    ' other text, even empty, counts as shown and adds width and a column. The
                    ' indices match the grid columns 1, 2 and 4 to 9.
                    Case "webtableaddress"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(1) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 120
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtableip"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(2) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 100
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtableavg"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(4) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 49
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtablemin"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(5) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 49
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtablemax"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(6) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 49
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtablesent"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(7) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 59
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtablereply"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(8) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 59
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If
                    Case "webtablelost"
                        If xmlReader.ReadString() = "false" Then
                            WebMonitorColumns(9) = False
                        Else
                            WebMonitorWidth = WebMonitorWidth + 59
                            WebMonitorColumnCount = WebMonitorColumnCount + 1
                        End If

                    Case "startasservice"
                        ' As with the other flags, only exactly "true" turns this on.
                        If xmlReader.ReadString() = "true" Then
                            startAsService = True
                        Else
                            startAsService = False
                        End If

                    Case "autoupdate"
                        If xmlReader.ReadString() = "true" Then
                            updateAuto = True
                        Else
                            updateAuto = False
                        End If
                End Select
            Loop
        End Using

        ' Outside Devmode, every grid column from index 10 on is hidden. In Devmode they keep
        ' their current visibility, and ScaleWindow only sizes columns 0 to 9.
        If Devmode = False Then
            For i = 10 To DG.Columns.Count - 1
                DG.Columns.Item(i).Visible = False
            Next
        End If

        ' Only "file" and "ftp" are recognised. Any other method leaves WebMonitorFileName as it
        ' was.
        If WebMonitorUploadMethod = "file" Then
            WebMonitorFileName = GetGraphFileNameFromFilePath(WebMonitorFilePath)
        ElseIf WebMonitorUploadMethod = "ftp" Then
            WebMonitorFileName = GetGraphFileNameFromURI(WebMonitorFTPFilePath)
        End If


        ' ScaleWindow runs after the loop because it divides by the final MinWindowWidth.
        ScaleWindow()
        PingTimer.Interval = PingInterval
    End Sub

    ''' <summary>
    ''' AllPaintingInWmPaint skips the separate background erase, and DoubleBuffer with UserPaint
    ''' makes the form draw off-screen and copy the finished image. UpdateStyles applies the new
    ''' styles to the window.
    ''' </summary>
    Private Sub UseDoubleBuffer()

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

    End Sub


    ''' <summary>
    ''' A minimize sends the window to the tray only when MinimizeToTray is on; otherwise it
    ''' minimizes normally. A Maximized state matches neither branch. Normal reloads the grid only
    ''' when returning from the tray (ShowInTaskbar off), so ordinary resizes do not re-read the XML
    ''' file.
    ''' </summary>
    Private Sub Main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If Me.WindowState = FormWindowState.Minimized And MinimizeToTray = True Then
            trayIcon.Visible = True
            ' Mono makes the window anew as ShowInTaskbar changes, and the grid then builds its
            ' columns again from PingTable, all shown and 100 wide. Painted so in the tray, it
            ' would keep the scroll bars it takes for them; hidden, it isn't painted.
            DG.Visible = False
            Me.ShowInTaskbar = False
            If BalloonAlerts = True Then
                ' The balloon is shown with a 5000 millisecond timeout.
                trayIcon.BalloonTipText = "SymeVia Monitor: Right Click for Options"
                trayIcon.ShowBalloonTip(5000)
            End If
        ElseIf Me.WindowState = FormWindowState.Normal And initDone = True Then
            ' The graph panel's width is recorded on each return to Normal, before the tray check,
            ' so it is taken even for plain resizes.
            GraphPanelWidth = GraphPanel.Width
            trayIcon.Visible = False
            ' Back in the taskbar, DrawDataGrid lays out the grid's columns that Mono built again.
            If Not Me.ShowInTaskbar Then
                Me.ShowInTaskbar = True
                DrawDataGrid()
                DG.Visible = True
            End If
        End If

    End Sub


    Private Sub Main_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Posted, so that Mono has finished showing the window before it is minimized (see init).
        If startMinimized = True And MinimizeToTray = True Then BeginInvoke(New MethodInvoker(Sub() WindowState = FormWindowState.Minimized))
    End Sub

    Private Sub menuItemShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuItemShow.Click
        ' Main_Resize then hides the tray icon and puts the window back in the taskbar. Where the
        ' window is Normal already (Mono shows it again once it leaves the taskbar), no Resize
        ' follows, so Main_Resize is run here.
        Me.WindowState = FormWindowState.Normal
        If Not Me.ShowInTaskbar Then Main_Resize(Me, EventArgs.Empty)
    End Sub

    Private Sub menuItemExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuItemExit.Click
        ' Closing the main form ends the program.
        Me.Close()
    End Sub

    ''' <summary>
    ''' ScaleWindow needs MinWindowWidth and the column setup from DrawDataGrid, so rescaling and
    ''' redrawing wait until initDone is True.
    ''' </summary>
    Private Sub Main_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        If initDone = True Then
            Call ScaleWindow()
            Call DrawGraph()
        End If

    End Sub

    ''' <summary>
    ''' Fits the grid to the client width and to its rows. Its ten columns get fixed base widths
    ''' scaled to the space available. The graph panel takes the height left over, and the four
    ''' buttons share the bottom edge.
    ''' </summary>
    Private Sub ScaleWindow()
        Dim FormWidthDiff As Integer
        Dim newWidth As Short
        Dim defaultWidth As Short
        Dim j As Integer

        ' While minimized, the layout is left as it is.
        If Not (Me.WindowState = FormWindowState.Minimized) Then

            ' FormWidthDiff is the width of the window frame. Adding it to MinimumSize keeps the
            ' client area, not the whole window, at least MinWindowWidth wide.
            FormWidthDiff = Me.Width - ClientSize.Width
            DG.Width = ClientSize.Width

            defaultWidth = DG.Width
            Me.MinimumSize = New Size(MinWindowWidth + FormWidthDiff, 20)

            ' Each row counts 15 pixels plus 1 for the grid. With 40 rows that is 601. If that and
            ' the button row do not fit, the grid fills everything above the buttons and shows a
            ' vertical scroll bar. The bar's width is then taken off the width the columns share,
            ' and the graph panel's height works out to zero.
            If ((PingTable.Rows.Count * 15) + 1 + ButtonOptions.Height) > ClientSize.Height Then
                DG.Height = ClientSize.Height - ButtonOptions.Height
                defaultWidth = DG.Width - SystemInformation.VerticalScrollBarWidth
            Else
                DG.Height = (PingTable.Rows.Count * 15) + 1
            End If

            ' The / operator divides as floating point, so each column gets its base width times
            ' defaultWidth / MinWindowWidth, rounded on assignment. Hidden columns are sized too
            ' but are not counted below. For example, with MinWindowWidth 371 and defaultWidth 742
            ' the factor is 2: column 0 gets 240, column 1 240, column 3 160 and column 4 100.
            DG.Columns(0).Width = 120 / (MinWindowWidth) * defaultWidth
            DG.Columns(1).Width = 120 / (MinWindowWidth) * defaultWidth
            DG.Columns(2).Width = 100 / (MinWindowWidth) * defaultWidth
            DG.Columns(3).Width = 80 / (MinWindowWidth) * defaultWidth
            DG.Columns(4).Width = 50 / (MinWindowWidth) * defaultWidth
            DG.Columns(5).Width = 50 / (MinWindowWidth) * defaultWidth
            DG.Columns(6).Width = 50 / (MinWindowWidth) * defaultWidth
            DG.Columns(7).Width = 60 / (MinWindowWidth) * defaultWidth
            DG.Columns(8).Width = 60 / (MinWindowWidth) * defaultWidth
            DG.Columns(9).Width = 60 / (MinWindowWidth) * defaultWidth

            ' newWidth starts at zero and sums only the visible columns among 0 to 9.
            For j = 0 To 9
                If DG.Columns(j).Visible = True Then
                    newWidth = newWidth + DG.Columns(j).Width
                End If
            Next

            ' Column 0 absorbs the rounding error, so the visible columns total defaultWidth − 1.
            ' In the example above the sum is 740, so column 0 changes by −(740 − 742 + 1) and
            ' grows to 241, giving a total of 741.
            DG.Columns(0).Width = DG.Columns(0).Width - (newWidth - defaultWidth + 1)
            ' The graph panel sits directly under the grid and fills the height between the grid
            ' and the button row.
            GraphPanel.Width = ClientSize.Width
            GraphPanel.Location = New Point(0, DG.Height)
            GraphPanel.Height = ClientSize.Height - (DG.Height + ButtonOptions.Height)
            ' Each button is a quarter of the client width, rounded on assignment. Remove is
            ' placed from the right edge, so its right side meets the edge whatever the rounding
            ' of the other three.
            ButtonOptions.Width = ClientSize.Width / 4
            ButtonAdd.Width = ClientSize.Width / 4
            ButtonEdit.Width = ClientSize.Width / 4
            ButtonRemove.Width = ClientSize.Width / 4
            ButtonOptions.Location = New Point(0, ClientSize.Height - ButtonOptions.Height)
            ButtonAdd.Location = New Point(ClientSize.Width / 4, ClientSize.Height - ButtonOptions.Height)
            ButtonEdit.Location = New Point(ClientSize.Width / 4 * 2, ClientSize.Height - ButtonOptions.Height)
            ButtonRemove.Location = New Point(ClientSize.Width - ButtonRemove.Size.Width, ClientSize.Height - ButtonOptions.Height)
        End If
    End Sub

End Class
