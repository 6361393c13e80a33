Imports System.Xml
Imports System.Security

''' <summary>
''' Dialog that adds a machine or edits one. Main.AddFormEdit must be set before it loads. Alert
''' edits stay in AlertList, and machines.xml and Main's tables change only in ButtonSave_Click.
''' </summary>
Public Class Add

    ' The machine's alerts while the dialog is open. They reach machines.xml and Main's alert
    ' table only when the machine is saved.
    Dim AlertList As New DataTable("AlertList")
    ' The alert columns the dialog edits, named as in Main's alert table.
    Dim AlertColumns As String() = {"Type", "Action", "Threshold", "ResetThreshold", "Limit", "EmailName"}
    ''' <summary>
    ''' Goes between the elements of the client XML that ButtonSave_Click builds.
    ''' </summary>
    Dim cr As String = System.Environment.NewLine

    Private Sub AddForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Counter As Integer

        For Each ColumnName As String In AlertColumns
            ' Every column is a String, so thresholds and limits are kept as typed text and
            ' written to the file unchanged.
            AlertList.Columns.Add(ColumnName, System.Type.GetType("System.String"))
        Next

        ' Row 0 of the e-mail table is its header row.
        For Counter = 1 To Main.EmailTable.Rows.Count - 1
            ComboEmailAccount.Items.Add(Main.EmailTable.Rows(Counter)("EmailName"))
        Next

        ' An empty AddFormEdit adds a machine; otherwise it names the machine to edit.
        If Main.AddFormEdit <> "" Then
            Me.Text = "Edit Machine"
            ' Main's ping and alert loops start at row 1, skipping row 0 just as the e-mail loop
            ' does.
            For Counter = 1 To Main.PingTable.Rows.Count - 1
                Main.PingTableRow = Main.PingTable.Rows(Counter)
                If Main.PingTableRow("Name") = Main.AddFormEdit Then
                    TextName.Text = Main.PingTableRow("Name")
                    TextAddress.Text = Main.PingTableRow("Address")
                    ' A DBNull flag counts as unchecked. AndAlso stops the Boolean conversion from
                    ' being tried on DBNull.
                    CheckDeviationExclude.Checked = Not IsDBNull(Main.PingTableRow("DeviationExclude")) AndAlso Main.PingTableRow("DeviationExclude")
                End If
            Next
            ' The heartbeats are found by their names, so they keep them.
            TextName.Enabled = Main.AddFormEdit <> "Primary Heartbeat" And Main.AddFormEdit <> "Secondary Heartbeat"
            For Counter = 1 To Main.AlertTable.Rows.Count - 1
                Main.AlertTableRow = Main.AlertTable.Rows(Counter)
                If Main.AlertTableRow("Name") = Main.AddFormEdit Then
                    ' Takes only the AlertColumns fields, in that order, so the array lines up
                    ' with AlertList's columns. Main's other alert columns are rebuilt on save.
                    AlertList.Rows.Add(AlertColumns.Select(Function(ColumnName) Main.AlertTableRow(ColumnName)).ToArray())
                End If
            Next
        End If

        ' The handlers below use DGAlerts.CurrentRow.Index directly as the AlertList row index.
        DGAlerts.DataSource = AlertList
    End Sub

    Private Sub DGAlerts_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGAlerts.CellClick
        If DGAlerts.CurrentRow Is Nothing Then Exit Sub
        ' ToString turns a DBNull field into an empty box.
        Dim AlertRow As DataRow = AlertList.Rows(DGAlerts.CurrentRow.Index)
        ComboAlertType.Text = AlertRow("Type").ToString
        ComboAlertAction.Text = AlertRow("Action").ToString
        TextThreshold.Text = AlertRow("Threshold").ToString
        TextResetThreshold.Text = AlertRow("ResetThreshold").ToString
        TextLimit.Text = AlertRow("Limit").ToString
        ComboEmailAccount.Text = AlertRow("EmailName").ToString
    End Sub

    ''' <summary>
    ''' Copies the alert fields into AlertRow. Returns False, with a message, when a field that
    ''' the monitoring tick reads is missing.
    ''' </summary>
    Private Function FillAlert(ByVal AlertRow As DataRow) As Boolean
        ' An offline alert needs only type, action and threshold. For example, "offline",
        ' "visual", "3" passes with the reset threshold and limit left empty.
        If ComboAlertType.Text = "" Or ComboAlertAction.Text = "" Or TextThreshold.Text = "" Or (ComboAlertType.Text <> "offline" And (TextResetThreshold.Text = "" Or TextLimit.Text = "")) Then
            MessageBox.Show("Please give the alert a type, an action, a threshold and, for latency and packet loss, a reset threshold and a limit.")
            Return False
        End If
        If ComboAlertAction.Text = "email" And ComboEmailAccount.Text = "" Then
            MessageBox.Show("Please choose the email account for this alert.")
            Return False
        End If
        ' The row is written only after both checks pass, so a rejected Change leaves the selected
        ' alert as it was.
        AlertRow("Type") = ComboAlertType.Text
        AlertRow("Action") = ComboAlertAction.Text
        AlertRow("Threshold") = TextThreshold.Text
        AlertRow("ResetThreshold") = TextResetThreshold.Text
        AlertRow("Limit") = TextLimit.Text
        ' A non-email action clears the account, so switching away from email does not keep the
        ' old name.
        AlertRow("EmailName") = If(ComboAlertAction.Text = "email", ComboEmailAccount.Text, "")
        Return True
    End Function

    Private Sub ButtonAlertAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAlertAdd.Click
        Dim AlertRow As DataRow = AlertList.NewRow
        ' The new row joins AlertList only if it is valid. Otherwise the detached row is dropped.
        If FillAlert(AlertRow) Then AlertList.Rows.Add(AlertRow)
    End Sub

    Private Sub ButtonAlertChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAlertChange.Click
        If DGAlerts.CurrentRow Is Nothing Then
            MessageBox.Show("Please make a selection first.")
        Else
            ' Edits the row in place. A False result needs no handling, because FillAlert has
            ' already shown its message and left the row untouched.
            FillAlert(AlertList.Rows(DGAlerts.CurrentRow.Index))
        End If
    End Sub

    Private Sub ButtonAlertRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAlertRemove.Click
        If DGAlerts.CurrentRow Is Nothing Then
            MessageBox.Show("Please make a selection first.")
        Else
            ' Only the dialog's list changes. The file and Main's alert table keep the alert until
            ' Save.
            AlertList.Rows.RemoveAt(DGAlerts.CurrentRow.Index)
        End If
    End Sub

    Private Sub Threshold_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextThreshold.KeyPress, TextResetThreshold.KeyPress, TextLimit.KeyPress
        ' Digits and backspace only, as in the Options dialog's number boxes.
        If e.KeyChar = ControlChars.Back Then Exit Sub
        ' Key codes 48 to 57 are '0' to '9'. A minus sign, decimal point or space is rejected.
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then e.Handled = True Else e.Handled = False
    End Sub

    ''' <summary>
    ''' Writes the machine's client into machines.xml in the order initTable reads it, replacing the
    ''' edited machine's old client, then brings Main's tables, arrays and grid up to date so the
    ''' next tick pings it. The ping timer is left as it is.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim DomDoc As XmlDocument = New XmlDocument
        Dim OldClient As XmlNode = Nothing
        Dim ClientXML As String
        Dim NextID As Integer = 0
        Dim RowIndex As Integer = 0
        Dim Counter As Integer

        If TextName.Text = "" Or TextAddress.Text = "" Then
            MessageBox.Show("Please enter a name and an address.")
            Exit Sub
        End If
        ' Finds the edited machine's row and rejects a name already used by another row. The
        ' edited row takes the first branch, so keeping its own name is not a clash. RowIndex
        ' stays 0 for a new machine.
        For Counter = 1 To Main.PingTable.Rows.Count - 1
            Main.PingTableRow = Main.PingTable.Rows(Counter)
            If Main.PingTableRow("Name") = Main.AddFormEdit And Main.AddFormEdit <> "" Then
                RowIndex = Counter
            ElseIf Main.PingTableRow("Name") = TextName.Text Then
                MessageBox.Show("A machine named '" & TextName.Text & "' already exists.")
                Exit Sub
            End If
        Next

        DomDoc.Load(Main.machinesXMLPath)
        ' New alert ids follow the highest in the file, so ids stay unique.
        For Each IDNode As XmlNode In DomDoc.SelectNodes("//alertid")
            ' Val reads Str's leading space without trouble. With ids 3 and 7 in the file, NextID
            ' becomes 8 and the alerts get 8, 9 and so on.
            If Val(IDNode.InnerText) >= NextID Then NextID = Val(IDNode.InnerText) + 1
        Next
        For Each ClientNode As XmlNode In DomDoc.SelectNodes("/clients/client")
            ' An old client is looked for only when editing. If none is found, the new client is
            ' appended instead.
            If RowIndex > 0 AndAlso ClientNode.SelectSingleNode("name").InnerText = Main.AddFormEdit Then OldClient = ClientNode
        Next

        ' SecurityElement.Escape turns characters such as & and < into entities, so the typed text
        ' parses as element content.
        ClientXML = "<client>" & cr & "<name>" & SecurityElement.Escape(TextName.Text) & "</name>" & cr
        ClientXML &= "<address>" & SecurityElement.Escape(TextAddress.Text) & "</address>" & cr
        ClientXML &= "<deviationexclude>" & CheckDeviationExclude.Checked.ToString.ToLower & "</deviationexclude>" & cr
        For Counter = 0 To AlertList.Rows.Count - 1
            Dim AlertRow As DataRow = AlertList.Rows(Counter)
            ClientXML &= "<alert>" & cr & "<alerttype>" & AlertRow("Type") & "</alerttype>" & cr
            ClientXML &= "<alertaction>" & AlertRow("Action") & "</alertaction>" & cr
            ClientXML &= "<alertthreshold>" & AlertRow("Threshold") & "</alertthreshold>" & cr
            ClientXML &= "<alertresetthreshold>" & AlertRow("ResetThreshold") & "</alertresetthreshold>" & cr
            ClientXML &= "<alertlimit>" & AlertRow("Limit") & "</alertlimit>" & cr
            ClientXML &= "<alertemailname>" & SecurityElement.Escape(AlertRow("EmailName").ToString) & "</alertemailname>" & cr
            ' Str gives " 8" with a leading space. This same text is written to the file and to
            ' Main's ID column.
            ClientXML &= "<alertid>" & Str(NextID + Counter) & "</alertid>" & cr & "</alert>" & cr
        Next
        ClientXML &= "</client>" & cr

        Dim ClientFragment As XmlDocumentFragment = DomDoc.CreateDocumentFragment
        ' Parsing happens here, before anything is saved. A fragment that fails to parse throws
        ' before machines.xml is touched.
        ClientFragment.InnerXml = ClientXML
        If OldClient Is Nothing Then
            DomDoc.DocumentElement.AppendChild(ClientFragment)
        Else
            ' Replacing the client in place keeps its position among the other clients.
            DomDoc.DocumentElement.ReplaceChild(ClientFragment, OldClient)
        End If
        DomDoc.Save(Main.machinesXMLPath)

        ' A new machine takes the next row and array slot, with no reply yet, as initTable gives it.
        If RowIndex = 0 Then
            ' Count before the add is the index the new row will take. The same index is used for
            ' the MachineList arrays.
            RowIndex = Main.PingTable.Rows.Count
            Main.PingTableRow = Main.PingTable.NewRow
            Main.PingTableRow("OfflineSince") = Now()
            Main.PingTableRow("Sent") = "0"
            Main.PingTableRow("Reply") = "0"
            Main.PingTable.Rows.Add(Main.PingTableRow)
            ' 999999 is the no-reading mark that the graph code also checks for.
            Main.MachineListRoundTrip(RowIndex) = 999999
        End If
        Main.PingTableRow = Main.PingTable.Rows(RowIndex)
        Main.PingTableRow("Name") = TextName.Text
        Main.PingTableRow("Address") = TextAddress.Text
        ' The address is resolved once here. Main's IP column holds the result.
        Main.PingTableRow("IP") = Main.GetIPfromHostname(TextAddress.Text)
        Main.PingTableRow("DeviationExclude") = CheckDeviationExclude.Checked
        Main.MachineListAddress(RowIndex) = TextAddress.Text

        ' Walks backwards so that RemoveAt does not shift rows not yet checked. For a new machine,
        ' only rows whose Name equals the empty AddFormEdit would match.
        For Counter = Main.AlertTable.Rows.Count - 1 To 1 Step -1
            If Main.AlertTable.Rows(Counter)("Name") = Main.AddFormEdit Then Main.AlertTable.Rows.RemoveAt(Counter)
        Next
        For Counter = 0 To AlertList.Rows.Count - 1
            Main.AlertTableRow = Main.AlertTable.NewRow
            For Each ColumnName As String In AlertColumns
                Main.AlertTableRow(ColumnName) = AlertList.Rows(Counter)(ColumnName)
            Next
            Main.AlertTableRow("Name") = TextName.Text
            ' The ID matches the alertid written to the file for the same alert.
            Main.AlertTableRow("ID") = Str(NextID + Counter)
            ' Every saved alert restarts untripped with the current time, including alerts that
            ' were only kept unchanged during an edit.
            Main.AlertTableRow("OverThresholdSince") = Now()
            Main.AlertTableRow("Tripped") = False
            Main.AlertTable.Rows.Add(Main.AlertTableRow)
        Next

        ' Redraws Main's grid so it shows the new or renamed machine.
        Main.DrawDataGrid()
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

End Class
