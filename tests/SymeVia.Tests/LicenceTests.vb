''' <summary>The licence and update check, through the stand-in that always refuses the licence.</summary>
Public Class LicenceTests

    <Fact>
    Public Sub UpdateLicenseIsRefusedAndTheLicenseTabShowsTheRevokedLicence()
        OnUI(Sub()
                 StartProgram()
                 ' The serial dialog gets a serial in its first text box and is accepted; the
                 ' licence check refuses every serial with invalidserial.
                 Answer("Update License", Sub(Window)
                                              FindAll(Of TextBox)(Window)(0).Text = "ABCD-1234-EFGH"
                                              Accept(Window)
                                          End Sub)
                 InOptions(Function(Dialog) Dialog.LicensePage, Sub(Dialog)
                                                                    Dialog.BtnUpdateLicense.PerformClick()
                                                                    ' After the refusal, both licence labels show the
                                                                    ' revoked state, the date-limit label in red.
                                                                    Assert.Equal({"LICENSE REVOKED", "LICENSE REVOKED - Contact Support"}, {Dialog.LabelLicenceDateLimit.Text, Dialog.LabelLicenseTimeRemaining.Text})
                                                                    Assert.Equal(Color.Red, Dialog.LabelLicenceDateLimit.ForeColor)
                                                                End Sub)
                 ' The three earlier entries are skipped; the serial dialog's title and the
                 ' invalid-serial message must follow them in that order.
                 Assert.Equal({"Update License", "Serial number is invalid."}, Shown.Skip(3))
                 ' Without a licence, the ping timer stays stopped.
                 Assert.False(Forms.Main.PingTimer.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub CheckForUpdateFillsTheUpdatesTabFromTheVersionList()
        ' A unique temporary file keeps this version list from clashing with other runs; each line
        ' is a version, a tab, then its change notes.
        Dim Versions As String = Path.Combine(Path.GetTempPath(), "symevia-versions-" & Guid.NewGuid().ToString("N") & ".txt")
        ' Traced through CheckForUpdate with 4.8.0 installed: 4.9.0 is newer, so it becomes the
        ' newest and adds its notes to the change log. The refused licence gives an empty limit,
        ' and CheckVersionLimit(empty, 4.9.0) compares 4 with 0 and returns True, so 4.9.0 is
        ' outside the limit, the available version stays 4.8.0, and the status is current.
        File.WriteAllText(Versions, "4.8.0" & vbTab & "The installed version." & vbLf & "4.9.0" & vbTab & "Faster pings." & vbLf)
        Environment.SetEnvironmentVariable("ZENBENEX_VERSION_LIST", Versions)
        Try
            OnUI(Sub()
                     StartProgram()
                     InOptions(Function(Dialog) Dialog.TabUpdates, Sub(Dialog)
                                                                       ' The check's own result fills the tab, not the timer's.
                                                                       Dialog.LicenseTimer.Stop()
                                                                       Dialog.ButtonCheckForUpdate.PerformClick()
                                                                       ' The label for the current version shows the newest
                                                                       ' version in the list, and it is filled once the
                                                                       ' check's result arrives.
                                                                       Assert.True(WaitFor(Function() Dialog.LabelVersionCurrent.Text = "4.9.0"))
                                                                       ' The refused licence's version limit covers no version, so the
                                                                       ' newer one is not offered: the installed one stays the one available.
                                                                       Assert.Equal({"4.8.0", "4.8.0", "Status: Not Licensed for 4.8.0"}, {Dialog.LabelVersionInstalled.Text, Dialog.LabelVersionAvailable.Text, Dialog.TextVersionStatus.Text})
                                                                       Assert.Contains("4.9.0: Faster pings.", Dialog.TextChangeLog.Text)
                                                                       ' Nothing newer is available, so installing is not
                                                                       ' offered.
                                                                       Assert.False(Dialog.ButtonInstallUpdates.Enabled)
                                                                   End Sub)
                     Assert.False(Forms.Main.updateAvailable)
                 End Sub)
        Finally
            ' The variable is cleared even on failure, so later tests read the default
            ' versions.txt.
            Environment.SetEnvironmentVariable("ZENBENEX_VERSION_LIST", Nothing)
        End Try
    End Sub

End Class
