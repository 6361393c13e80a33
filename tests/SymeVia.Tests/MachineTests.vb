''' <summary>The Add/Edit machine dialog and Remove.</summary>
Public Class MachineTests

    ''' <summary>
    ''' Names of the node's direct children in document order, so the asserts check both which
    ''' elements were saved and their order.
    ''' </summary>
    Private Shared Function Children(ByVal Node As XmlNode) As String()
        Return Node.ChildNodes.Cast(Of XmlNode).Select(Function(Child) Child.Name).ToArray()
    End Function

    ''' <summary>
    ''' Reads machines.xml as last saved and yields Nothing when no client has that name, which the
    ''' rename test relies on.
    ''' </summary>
    Private Shared Function SavedClient(ByVal Name As String) As XmlNode
        Return SavedSettings().SelectSingleNode("/clients/client[name='" & Name & "']")
    End Function

    <Fact>
    Public Sub AnAddedMachineIsSavedShownAndPingedOnTheNextTick()
        OnUI(Sub()
                 StartProgram()
                 ' Registered before the click at the end, since PerformClick blocks while the
                 ' dialog is modal; the answering timer hands the dialog to this handler inside
                 ' the dialog's message loop.
                 Answer("Add Machine", Sub(Window)
                                           Dim Dialog As Global.SymeVia.Add = Window
                                           Dialog.TextName.Text = "Test Box"
                                           Dialog.TextAddress.Text = "127.0.0.1"
                                           Dialog.ComboAlertType.Text = "latency"
                                           Dialog.ComboAlertAction.Text = "log"
                                           Dialog.TextThreshold.Text = "100"
                                           Dialog.TextResetThreshold.Text = "90"
                                           Dialog.TextLimit.Text = "5"
                                           ' The alert must join the dialog's list before Save, or
                                           ' the client is saved without the alert element checked
                                           ' below.
                                           Dialog.ButtonAlertAdd.PerformClick()
                                           Dialog.ButtonSave.PerformClick()
                                       End Sub)
                 Forms.Main.ButtonAdd.PerformClick()

                 Dim Client As XmlNode = SavedClient("Test Box")
                 ' Both asserts fix the exact element order of the saved client and of its alert,
                 ' not just their presence.
                 Assert.Equal({"name", "address", "deviationexclude", "alert"}, Children(Client))
                 Assert.Equal({"alerttype", "alertaction", "alertthreshold", "alertresetthreshold", "alertlimit", "alertemailname", "alertid"}, Children(Client("alert")))
                 ' Every alertid in the file, shipped ones included; equal counts before and after
                 ' Distinct mean the new alert's ID is held by no other alert.
                 Dim IDs As List(Of Double) = Client.OwnerDocument.SelectNodes("//alertid").Cast(Of XmlNode).Select(Function(ID) Val(ID.InnerText)).ToList()
                 Assert.Equal(IDs.Count, IDs.Distinct().Count())
                 ' Three starting rows plus the new machine, which comes last, at index 3.
                 Assert.Equal(4, Forms.Main.DG.Rows.Count)
                 Assert.Equal("127.0.0.1", Forms.Main.MachineListAddress(3))
                 Assert.Equal("Test Box", Forms.Main.AlertTable.Rows(Forms.Main.AlertTable.Rows.Count - 1)("Name"))
                 ' The timer stays off so only Tick drives pings; Tick invokes OnTick once per
                 ' count and waits 300 ms after each for replies.
                 Assert.False(Forms.Main.PingTimer.Enabled)
                 Tick(2)
                 ' Counts carry a leading space; a Reply other than " 0" shows the loopback
                 ' address answered at least once.
                 Assert.Equal(" 2", Row("Test Box")("Sent"))
                 Assert.NotEqual(" 0", Row("Test Box")("Reply"))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnEditedMachineIsRenamedWithItsAlertChanged()
        OnUI(Sub()
                 ' The client and its latency alert (threshold 100, reset 90) are added before the
                 ' settings are saved and the program starts.
                 StartProgram(Sub(Settings) AddXml(Settings, ClientXml("Old Name", "127.0.0.1", AlertXml("latency", "visual", 100, 90))))
                 Dim Index As Integer = RowIndex("Old Name")
                 ' Edit acts on the grid's current row, so that row is moved to the seeded client
                 ' first.
                 Forms.Main.DG.CurrentCell = Forms.Main.DG(0, Index)
                 Answer("Edit Machine", Sub(Window)
                                            Dim Dialog As Global.SymeVia.Add = Window
                                            Assert.Equal({"Old Name", "127.0.0.1"}, {Dialog.TextName.Text, Dialog.TextAddress.Text})
                                            Dialog.TextName.Text = "New Name"
                                            ' RowClicked raises the click events a real click
                                            ' would, loading alert 0 into the boxes; the seeded
                                            ' reset value 90 proves it.
                                            RowClicked(Dialog.DGAlerts, 0)
                                            Assert.Equal("90", Dialog.TextResetThreshold.Text)
                                            Dialog.TextThreshold.Text = "250"
                                            ' Change writes the new threshold into the selected
                                            ' alert before Save renames the client.
                                            Dialog.ButtonAlertChange.PerformClick()
                                            Dialog.ButtonSave.PerformClick()
                                        End Sub)
                 Forms.Main.ButtonEdit.PerformClick()

                 ' The old entry is gone, so the rename replaced it instead of adding a copy.
                 Assert.Null(SavedClient("Old Name"))
                 Assert.Equal("250", SavedClient("New Name").SelectSingleNode("alert/alertthreshold").InnerText)
                 ' Same index: the machine is renamed in place.
                 Assert.Equal("New Name", Forms.Main.PingTable.Rows(Index)("Name"))
                 ' Rows under either name are gathered, so a leftover Old Name alert or a
                 ' duplicate would show up beside New Name 250.
                 Dim Alerts = Forms.Main.AlertTable.Rows.Cast(Of DataRow).Where(Function(Alert) Alert("Name") = "New Name" Or Alert("Name") = "Old Name").ToList()
                 Assert.Equal({"New Name 250"}, Alerts.Select(Function(Alert) Alert("Name") & " " & Alert("Threshold")))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyFieldOrATakenNameIsRefused()
        OnUI(Sub()
                 StartProgram()
                 Answer("Add Machine", Sub(Window)
                                           Dim Dialog As Global.SymeVia.Add = Window
                                           Dialog.TextName.Text = "Nameless"
                                           ' Only a name is given: Save is refused, the message
                                           ' box takes the default answer and the dialog stays
                                           ' open.
                                           Dialog.ButtonSave.PerformClick()
                                           Dialog.TextName.Text = "Secondary Heartbeat"
                                           Dialog.TextAddress.Text = "127.0.0.1"
                                           ' Secondary Heartbeat is a shipped name, so this Save
                                           ' is refused too and the dialog has to be closed here.
                                           Dialog.ButtonSave.PerformClick()
                                           Dialog.Close()
                                       End Sub)
                 ' Read before the click, to prove neither refused Save wrote the file.
                 Dim Before As String = File.ReadAllText(Forms.Main.machinesXMLPath)
                 Forms.Main.ButtonAdd.PerformClick()
                 ' The first two entries come from start-up; after them come the dialog's title
                 ' and both refusals, in the order raised.
                 Assert.Equal({"Add Machine", "Please enter a name and an address.", "A machine named 'Secondary Heartbeat' already exists."}, Shown.Skip(2))
                 Assert.Equal(Before, File.ReadAllText(Forms.Main.machinesXMLPath))
                 Assert.Equal(3, Forms.Main.PingTable.Rows.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub RemovingAMachineLeavesItsNeighboursTheirOwnRoundTrips()
        OnUI(Sub()
                 ' The name holds an apostrophe, which the settings file is searched for too.
                 StartProgram(Sub(Settings)
                                  AddXml(Settings, ClientXml("Ann's Box", "removed.invalid"))
                                  AddXml(Settings, ClientXml("Kept", "127.0.0.1"))
                              End Sub)
                 ' One tick so the machines hold round-trip values before the removal.
                 Tick()
                 ' Rows 0 to 4 are Name, Primary Heartbeat, Secondary Heartbeat, Ann's Box, Kept;
                 ' removing row 3 moves Kept from 4 to 3, so its round trip and address must move
                 ' with it while row 2 keeps its own.
                 Dim Above As Integer = Forms.Main.MachineListRoundTrip(2)
                 Dim Below As Integer = Forms.Main.MachineListRoundTrip(4)
                 Forms.Main.DG.CurrentCell = Forms.Main.DG(0, RowIndex("Ann's Box"))
                 Forms.Main.ButtonRemove.PerformClick()
                 ' File and table both drop only Ann's Box, keeping the others in their order.
                 Assert.Equal({"Primary Heartbeat", "Secondary Heartbeat", "Kept"}, SavedSettings().SelectNodes("/clients/client/name").Cast(Of XmlNode).Select(Function(Name) Name.InnerText))
                 Assert.Equal({"Name", "Primary Heartbeat", "Secondary Heartbeat", "Kept"}, Forms.Main.PingTable.Rows.Cast(Of DataRow).Select(Function(Machine) Machine("Name")))
                 Assert.NotEqual(999999, Above)
                 Assert.Equal({Above, Below}, {Forms.Main.MachineListRoundTrip(2), Forms.Main.MachineListRoundTrip(3)})
                 Assert.Equal("127.0.0.1", Forms.Main.MachineListAddress(3))
                 Assert.False(Forms.Main.PingTimer.Enabled)
             End Sub)
    End Sub

End Class
