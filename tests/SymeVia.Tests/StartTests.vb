''' <summary>
''' Starts the program with its shipped settings and checks that a refused licence shows its message
''' and then opens Options on the License tab, with pinging off and only the two heartbeats loaded.
''' The Options answer is registered before StartProgram, because the window opens during start-up;
''' it records the tab and closes the window.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartsWithShippedSettingsBehindTheRefusedLicence()
        OnUI(Sub()
                 Dim OptionsTab As String = ""
                 Answer("Options", Sub(Window)
                                       OptionsTab = Forms.Options.HTMLExportSettings.SelectedTab.Text
                                       Window.Close()
                                   End Sub)
                 StartProgram()
                 Assert.Equal({"Your license has been revoked. Please contact Zenbenex Computer Services Inc. for more information.", "Options"}, Shown)
                 Assert.Equal("License", OptionsTab)
                 Assert.False(Forms.Main.PingTimer.Enabled)
                 Assert.Equal(3, Forms.Main.DG.Rows.Count)
                 Assert.Equal({"Name", "Primary Heartbeat", "Secondary Heartbeat"}, Forms.Main.PingTable.Rows.Cast(Of DataRow).Select(Function(Machine) Machine("Name")))
             End Sub)
    End Sub

End Class
