' Shows the entries of log.xml in a resizable grid form, filtered by a date range and a name, and
' can reset the log file or export the shown rows as fixed-width text. UpdateLog rebuilds the
' table from the file and counts the rows it keeps in LogSize, then DrawDataGrid sets the grid
' layout. The resize handler uses that same count to pick the form width. UpdateLog and
' DrawDataGrid are called together, in that order, on load, after a reset and from the name-filter
' handler.
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO

Public Class Log
    ''' <summary>
    ''' These four columns are typed and added in Log_Load, so they exist before UpdateLog fills
    ''' LogTable and before any column index in DrawDataGrid is used.
    ''' </summary>
    Dim LogDateTimeCol As New DataColumn("Date/Time")
    Dim LogNameCol As New DataColumn("Name")
    Dim LogAddressCol As New DataColumn("IP/Address")
    Dim LogEventCol As New DataColumn("Event")
    Dim LogTable As New DataTable("LogTable")
    Dim LogTableRow As DataRow
    ''' <summary>
    ''' Counts the rows UpdateLog added, so it matches LogTable.Rows.Count; row heights and the
    ''' resize check rely on it.
    ''' </summary>
    Dim LogSize As Integer
    Dim LogInclude As String
    ''' <summary>
    ''' Space in pixels kept below the grid for the button row.
    ''' </summary>
    Dim ControlHeight As Integer = 20
    ''' <summary>
    ''' Holds every distinct name read from the log, plus an empty last slot that waits for the next
    ''' new name.
    ''' </summary>
    Public FilterNameList(0) As String
    Public FilterName As String
    ''' <summary>
    ''' A Date compared with Nothing is compared with DateTime.MinValue, so the date filter is off
    ''' until a start date is set.
    ''' </summary>
    Public FilterDateStart As Date
    Public FilterDateEnd As Date
    Private Sub Log_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LogDateTimeCol.DataType = System.Type.[GetType]("System.DateTime")
        LogTable.Columns.Add(LogDateTimeCol)
        LogNameCol.DataType = System.Type.[GetType]("System.String")
        LogTable.Columns.Add(LogNameCol)
        LogAddressCol.DataType = System.Type.[GetType]("System.String")
        LogTable.Columns.Add(LogAddressCol)
        LogEventCol.DataType = System.Type.[GetType]("System.String")
        LogTable.Columns.Add(LogEventCol)
        DG.DataSource = LogTable
        DG.DefaultCellStyle.Padding = New Padding(0, -3, 0, -3) 'Mono draws no text taller than its cell; .NET takes a negative padding as 0
        UpdateLog()
        DrawDataGrid()
        Me.Height = 500


    End Sub
    ''' <summary>
    ''' Reads log.xml from the working directory one node at a time and builds one row per entry.
    ''' The datetime element must come first because it creates the row. Name and address fill that
    ''' row, and event ends the entry, adding the row only if no filter has excluded it. Always
    ''' returns "".
    ''' </summary>
    Function UpdateLog()
        ' open log file and insert values into datagrid
        Dim nodeValue As String = ""
        Dim nodeFound As Boolean
        Dim i As Integer
        LogTable.Clear()
        LogSize = 0
        ReDim FilterNameList(0)
        Using reader As XmlReader = XmlReader.Create("log.xml")
            Do While reader.Read()

                Select Case reader.Name
                    Case "datetime"
                        LogInclude = True
                        nodeValue = reader.ReadString()
                        LogTableRow = LogTable.NewRow
                        LogTableRow("Date/Time") = nodeValue
                        If FilterDateStart <> Nothing Then
                            ' The upper bound is the end date plus one day, so an end date at
                            ' midnight still keeps entries from any time on that day.
                            If DateTime.Parse(nodeValue) < FilterDateStart Or DateTime.Parse(nodeValue) > DateAdd(DateInterval.Day, 1, FilterDateEnd) Then
                                LogInclude = False
                            End If
                        End If
                    Case "name"
                        nodeValue = reader.ReadString()
                        LogTableRow("Name") = nodeValue
                        'create list of names in log for filtering
                        nodeFound = False
                        ' A linear scan; a repeated name leaves the list unchanged. After the
                        ' names A, B, A the list is A, B, Nothing, with length 3.
                        For i = 0 To FilterNameList.Length - 1
                            If FilterNameList(i) = nodeValue Then
                                nodeFound = True
                            End If
                        Next
                        If Not nodeFound Then
                            FilterNameList(FilterNameList.Length - 1) = nodeValue
                            ReDim Preserve FilterNameList(FilterNameList.Length)
                        End If
                        ' In VB a string compared with Nothing is compared with "", so an unset or
                        ' empty FilterName lets every name through.
                        If FilterName = nodeValue Or FilterName = Nothing Then
                            'Do Nothing
                        Else
                            LogInclude = False
                        End If
                    Case "address"
                        nodeValue = reader.ReadString()
                        LogTableRow("IP/Address") = nodeValue
                    Case "event"
                        nodeValue = reader.ReadString()
                        LogTableRow("Event") = nodeValue
                        ' An entry without an event element is never added, and its row is
                        ' replaced at the next datetime.
                        If LogInclude Then
                            LogSize += 1
                            LogTable.Rows.Add(LogTableRow)
                        End If
                End Select

            Loop
        End Using
        Return ""
    End Function
    ''' <summary>
    ''' Clears the selection, sets fixed column widths and right alignment, and shrinks each of the
    ''' first LogSize rows to 15 pixels. The resize handler's row-height sum depends on that height.
    ''' </summary>
    Sub DrawDataGrid()
        ' Removes highlighting
        Dim Width As Integer = 630
        DG.ClearSelection()
        ' column widths
        DG.Columns(0).Width = 150
        DG.Columns(1).Width = 120
        DG.Columns(2).Width = 120
        DG.Columns(3).Width = 200
        ' Columns alignment
        DG.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        For i = 0 To LogSize - 1
            ' Change row height
            DG.Rows(i).Height = 15
        Next
        DG.Width = Width - 20
    End Sub
    ''' <summary>
    ''' Clicking a column header calls DrawDataGrid again, so the selection is cleared and the row
    ''' layout is set once more.
    ''' </summary>
    Private Sub DG_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DG.ColumnHeaderMouseClick
        DrawDataGrid()
    End Sub
    Private Sub Log_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Main.KeepOnScreen(Me)
    End Sub
    Private Sub Log_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Move all the buttons and datagrid around
        DG.Height = Me.ClientSize.Height - Me.ControlHeight
        LogFilters.Location = New Point(LogFilters.Location.X, Me.ClientSize.Height - Me.ControlHeight)
        LogClose.Location = New Point(LogClose.Location.X, Me.ClientSize.Height - Me.ControlHeight)
        LogClear.Location = New Point(LogClear.Location.X, Me.ClientSize.Height - Me.ControlHeight)
        ButtonExport.Location = New Point(ButtonExport.Location.X, Me.ClientSize.Height - Me.ControlHeight)
        ' As wide as the buttons, which Mono scales up with its wider font: 630 on .NET.
        Dim Width = LogClose.Right + 32
        ' This local shadows the field and holds the frame height, that is, the outer height minus
        ' the client height. It keeps the form from growing taller than the screen.
        Dim ControlHeight As Integer = Me.Height - Me.ClientSize.Height
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        ' 15 pixels per row plus 42 pixels of header and margin. With 30 rows that is 492, so a
        ' client height of 460 gets the full width; a shorter log gets a form 20 pixels narrower.
        If LogSize * 15 + 42 > Me.ClientSize.Height Then
            Me.MinimumSize = New System.Drawing.Size(Width, 20)
            Me.MaximumSize = New System.Drawing.Size(Width, ScreenHeight - ControlHeight)
        Else
            Me.MaximumSize = New System.Drawing.Size(Width - 20, ScreenHeight - ControlHeight)
            Me.MinimumSize = New System.Drawing.Size(Width - 20, 20)
        End If
    End Sub

    Private Sub LogFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogFilters.Click
        LogOptions.ShowDialog()
    End Sub
    Private Sub LogClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogClose.Click
        Me.Close()
    End Sub

    Private Sub MachineNameFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateLog()
        DrawDataGrid()
    End Sub

    Private Sub LogClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogClear.Click
        Dim file As String
        Dim xmlDocument As XmlDocument
        Dim node As XmlNode
        Dim xpath As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult

        style = MsgBoxStyle.YesNo
        response = MsgBox("Are you sure you want reset the log?", style, "Warning")

        If response = MsgBoxResult.Yes Then

            xmlDocument = New XmlDocument
            ' With no resolver set, external references in log.xml are not fetched while it loads.
            xmlDocument.XmlResolver = Nothing
            file = "log.xml"
            xmlDocument.Load(file)
            xpath = "/log"
            node = xmlDocument.SelectSingleNode(xpath)
            If Not (node Is Nothing) Then
                ' RemoveAll drops every child element and attribute of the root, which leaves an
                ' empty log element. Saving and rebuilding the grid afterwards then shows an empty
                ' log.
                node.RemoveAll()
            Else
                MessageBox.Show("Error", "Can't find ", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            xmlDocument.Save(file)
            UpdateLog()
            DrawDataGrid()
        End If

    End Sub
    Private Sub ButtonExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExport.Click
        Dim i As Integer
        LogExportDialog.Title = "Please Select a File"
        LogExportDialog.FileName = "log.txt"
        LogExportDialog.Filter = "Text files (*.txt)|*.txt"
        If LogExportDialog.ShowDialog() = vbOK Then
            ' Opening with FileMode.Create and closing at once empties the file or creates it, so
            ' the appends that follow write only this export.
            Dim ExportFile As New FileStream(LogExportDialog.FileName, FileMode.Create, FileAccess.Write)
            ExportFile.Close()
            Dim sw As StreamWriter = File.AppendText(LogExportDialog.FileName)
            ' The header widths match the row format below; negative alignment is not used, so
            ' every field is right-aligned.
            sw.WriteLine("{0,12}{1,14}{2,25}{3,25}{4,35}", "Date", "Time", "MachineName", "MachineAddress", "Status")
            For i = 0 To LogTable.Rows.Count - 1
                LogTableRow = LogTable.Rows(i)
                ' Argument 0 is used twice, formatted as day and month and then as a 12-hour time.
                ' The filtered rows are written in table order.
                sw.WriteLine("{0,12:dd MMMM}{0,14:hh:mm:ss tt}{1,25}{2,25}{3,35}", LogTableRow("Date/Time"), LogTableRow("Name"), LogTableRow("IP/Address"), LogTableRow("Event"))
            Next
            sw.Close()
        End If
    End Sub
    Private Sub DG_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellContentClick

    End Sub
End Class
