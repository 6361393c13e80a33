' Handlers and helpers behind the main form's machine grid: removing, adding and editing machines,
' appending log entries, filling alert text templates, looking up colors and painting the graph.
' Removal keeps four things in step: the machines XML file, the alert table, the ping table, and
' the address and round-trip arrays indexed like the grid. Grid row 0 is treated as no selection
' by remove, edit and graph painting. Add and edit open the same Add dialog and differ only in the
' AddFormEdit value set first. LogAdd appends to log.xml in the application folder, and
' ParseString expands percent tokens.
Imports System.Xml

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' The following are used with the data grid

    Private Sub ButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        Dim RemoveIndex, Counter As Long
        Dim DomDoc As XmlDocument = New XmlDocument
        Dim NameQuery As String

        ' The grid row index is used directly as the PingTable row and array index, so grid, table
        ' and arrays must share one row order.
        RemoveIndex = DG.CurrentRow.Index

        ' Locate the row into the table for the selected machine
        PingTableRow = PingTable.Rows(RemoveIndex)

        ' Index 0 counts as no selection. Heartbeat rows are protected by their name, not by their
        ' position.
        If RemoveIndex = 0 Then
            MessageBox.Show("Please make a selection first.")
        ElseIf PingTableRow("Name") <> "Primary Heartbeat" And PingTableRow("Name") <> "Secondary Heartbeat" Then
            DomDoc.Load(machinesXMLPath)
            ' The name goes in as an XPath literal, so a name with an apostrophe or quote matches.
            NameQuery = "/clients/client[name=" & Options.XPathLiteral(PingTableRow("Name")) & "]"
            Dim root As XmlNode = DomDoc.SelectSingleNode(NameQuery)

            If root IsNot Nothing Then
                root.ParentNode.RemoveChild(root)
            Else
                MessageBox.Show("Can't find " & PingTableRow("Name"), "Error", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            ' The file is saved even when no client element matched, in which case it is written
            ' back unchanged.
            DomDoc.Save(machinesXMLPath)
            ' The timer stays stopped while the alert table, ping table and arrays are changed,
            ' and is left as it was found once the grid is redrawn, so a licence stop holds.
            Dim TimerRunning As Boolean = PingTimer.Enabled
            PingTimer.Stop()

            ' This loop counts down so that RemoveAt does not shift rows still to be visited. It
            ' stops at 1, so alert row 0 is never checked or removed. It compares against the name
            ' of the ping row that is removed just after.
            For Counter = AlertTable.Rows.Count - 1 To 1 Step -1
                AlertTableRow = AlertTable.Rows(Counter)
                If AlertTableRow("Name") = PingTableRow("Name") Then
                    AlertTable.Rows.RemoveAt(Counter)
                End If
            Next

            PingTable.Rows.RemoveAt(RemoveIndex)

            ' Shift the machine arrays down over the removed entry
            For Counter = RemoveIndex To UBound(MachineListAddress) - 1
                MachineListAddress(Counter) = MachineListAddress(Counter + 1)
            Next

            For Counter = RemoveIndex To UBound(MachineListRoundTrip) - 1
                MachineListRoundTrip(Counter) = MachineListRoundTrip(Counter + 1)
            Next

            ' The grid is redrawn from the updated table while the timer is still stopped.
            DrawDataGrid()
            PingTimer.Enabled = TimerRunning
        Else
            MessageBox.Show("Heartbeats cannot be removed. Please make another selection.")
        End If
    End Sub

    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        ' An empty AddFormEdit is what distinguishes this handler from ButtonEdit_Click, which
        ' puts the selected machine's name here before opening the same dialog.
        AddFormEdit = ""
        Add.Dispose()
        Add.ShowDialog()
    End Sub

    Private Sub ButtonEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEdit.Click
        ' Row 0 is refused here too, matching ButtonRemove_Click.
        If DG.CurrentRow.Index > 0 Then
            ' Locate the row into the table for the selected machine
            PingTableRow = PingTable.Rows(DG.CurrentRow.Index)

            AddFormEdit = PingTableRow("Name")

            Add.Dispose()
            Add.ShowDialog()
        Else
            MessageBox.Show("Please make a selection first.")
        End If
    End Sub
    ''' <summary>
    ''' Loads the whole log, appends one logentry element under the root element, and saves the file
    ''' again. The return value is always an empty string.
    ''' </summary>
    Public Function LogAdd(ByVal AddDateTime As Date, ByVal AddMachineName As String, ByVal AddMachineAddress As String, ByVal AddEvent As String)
        Dim TempLog As XmlDocument = New XmlDocument
        Dim NewXMLLog, NewLineChar As String
        Dim NewDocFragment As XmlDocumentFragment
        Dim NewRoot As XmlNode

        TempLog.Load(AppDomain.CurrentDomain.BaseDirectory & "log.xml")

        NewLineChar = Environment.NewLine
        ' Values are escaped, so a "<" or "&" in a name, address or event stays text.
        NewXMLLog = NewLineChar & "<logentry>" & NewLineChar & "<datetime>" & AddDateTime & "</datetime>" & NewLineChar & "<name>" & System.Security.SecurityElement.Escape(AddMachineName) & "</name>" & NewLineChar
        NewXMLLog = NewXMLLog & "<address>" & System.Security.SecurityElement.Escape(AddMachineAddress) & "</address>" & NewLineChar & "<event>" & System.Security.SecurityElement.Escape(AddEvent) & "</event>" & NewLineChar & "</logentry>" & NewLineChar

        NewDocFragment = TempLog.CreateDocumentFragment
        ' InnerXml parses the text as XML, which is why the values above are escaped first.
        ' Without that, a stray "<" or "&" would make the parse fail.
        NewDocFragment.InnerXml = NewXMLLog
        NewRoot = TempLog.DocumentElement
        NewRoot.AppendChild(NewDocFragment)

        TempLog.Save(AppDomain.CurrentDomain.BaseDirectory & "log.xml")

        Return ""

    End Function
    Private Function ParseString(ByVal inputStr As String, ByVal ParseName As String, ByVal ParseAddress As String, ByVal ParseDate As String, ByVal ParseLatency As String, ByVal ParseTimeThreshold As String, ByVal ParsePacketLoss As String)
        ' This function takes a string, inputStr, parses it, and replaces the content in escaped sequences, for example %name becomes the value in ParseName passed to the function.
        ' A string, ParseString, is returned to the calling function with appropriate escape sequences substituted.
        Dim OutputString As String = ""
        Dim CharCounter As Integer

        ' In VB an empty string also equals Nothing, so both null and empty input return "".
        If inputStr = Nothing Then Return ""

        Dim StringFound As Boolean = False

        ' Tokens are matched case-insensitively at each position. For example, "%NAME down%20"
        ' with ParseName "web1" gives "web1 down<br>".
        For CharCounter = 0 To inputStr.Length - 1
            StringFound = False
            ' This guard keeps Substring in range: with a length of 5, a three-character token can
            ' start at index 2 at most.
            If inputStr.Length - 3 >= CharCounter Then
                If inputStr.Substring(CharCounter, 3).ToLower = "%20" Then
                    OutputString = OutputString & "<br>"
                    StringFound = True
                    ' Adding the token length minus one, plus the loop's own step, moves the scan
                    ' past the token. The longer checks below then start on the token's last
                    ' character, which is not "%", so they cannot match.
                    CharCounter = CharCounter + 2
                ElseIf inputStr.Substring(CharCounter, 3).ToLower = "%ms" Then
                    OutputString = OutputString & ParseLatency
                    StringFound = True
                    CharCounter = CharCounter + 2
                End If
            End If

            If inputStr.Length - 5 >= CharCounter Then
                If inputStr.Substring(CharCounter, 5).ToLower = "%name" Then
                    OutputString = OutputString & ParseName
                    StringFound = True
                    CharCounter = CharCounter + 4
                ElseIf inputStr.Substring(CharCounter, 5).ToLower = "%date" Then
                    OutputString = OutputString & ParseDate
                    StringFound = True
                    CharCounter = CharCounter + 4
                End If
            End If
            If inputStr.Length - 8 >= CharCounter Then
                If inputStr.Substring(CharCounter, 8).ToLower = "%address" Then
                    OutputString = OutputString & ParseAddress
                    StringFound = True
                    CharCounter = CharCounter + 7
                End If
            End If

            If inputStr.Length - 10 >= CharCounter Then
                If inputStr.Substring(CharCounter, 10).ToLower = "%timelimit" Then
                    OutputString = OutputString & ParseTimeThreshold
                    StringFound = True
                    CharCounter = CharCounter + 9
                End If
            End If

            If inputStr.Length - 11 >= CharCounter Then
                If inputStr.Substring(CharCounter, 11).ToLower = "%packetloss" Then
                    OutputString = OutputString & ParsePacketLoss
                    StringFound = True
                    CharCounter = CharCounter + 10
                End If
            End If
            ' Any character that does not start a token is copied through unchanged.
            If StringFound = False Then
                OutputString = OutputString + inputStr.Substring(CharCounter, 1)
            End If

        Next CharCounter

        Return OutputString

    End Function

    ''' <summary>
    ''' This is a linear scan, so if several rows share a name, the last one wins. With no match the
    ''' result is black (0,0,0). CByte throws if a stored component lies outside 0 to 255.
    ''' </summary>
    Public Function GetColor(ByVal ColorName As String)
        ' This function takes a color name as a string and returns the matching color object from the color table
        Dim TempRed, TempGreen, TempBlue As Integer
        Dim ColorRow As DataRow

        TempRed = 0
        TempGreen = 0
        TempBlue = 0

        For Each ColorRow In ColorTable.Rows
            If ColorRow("Name") = ColorName Then
                TempRed = ColorRow("Red")
                TempGreen = ColorRow("Green")
                TempBlue = ColorRow("Blue")
            End If
        Next

        GetColor = Color.FromArgb(CByte(TempRed), CByte(TempGreen), CByte(TempBlue))

    End Function

    Private Sub DG_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        DGChangeCell()
    End Sub

    Private Sub DGChangeCell()
        ' This applies only when the client area exactly fits the grid rows plus the options
        ' button, that is, when no graph space is shown. For example, with 4 rows and a 23-pixel
        ' button, a client height of 84 sets Height to 6*15+1+23+100 = 214.
        If ((PingTable.Rows.Count * 15) + 1) + ButtonOptions.Height = ClientSize.Height And ShowGraph = True Then
            Me.Height = ((PingTable.Rows.Count + 2) * 15) + 1 + ButtonOptions.Height + 100
        End If
        DrawGraph()
    End Sub

    Private Sub GraphPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GraphPanel.Paint
        If initDone = True Then
            ' And evaluates both sides, and row 0 never gets a graph.
            If DG.CurrentRow.Index > 0 And ShowGraph = True Then
                Try
                    ' Any drawing exception is swallowed, so that paint pass simply leaves the
                    ' panel blank.
                    e.Graphics.DrawImage(GraphPanelBMP, New Point(0, 0))
                Catch ex As Exception
                End Try

            End If
        End If

    End Sub

End Class
