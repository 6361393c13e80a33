''' <summary>The Options dialog: settings, e-mail accounts and templates, and the colour editor.</summary>
Public Class OptionsTests

    <Fact>
    Public Sub AChangedOptionIsSavedAndAppliedToTheMainGrid()
        OnUI(Sub()
                 StartProgram()
                 ' Column 1 starts visible, so the later check shows the option hid it.
                 Assert.True(Forms.Main.DG.Columns(1).Visible)
                 ' InOptions selects the Main Options tab, runs this block and closes the dialog;
                 ' Clicked focuses each box first because the program's handlers look for the
                 ' focus.
                 InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog)
                                                                    Clicked(Dialog.CheckAddress)
                                                                    ' The Run key can't be written here, as without administrator rights.
                                                                    Clicked(Dialog.CheckStartWithWindows)
                                                                    ' After the refused change the box is left
                                                                    ' unchecked.
                                                                    Assert.False(Dialog.CheckStartWithWindows.Checked)
                                                                End Sub)
                 ' The option is saved as the text false and applied to the running grid at once.
                 Assert.Equal("false", Setting("tableaddress"))
                 Assert.False(Forms.Main.DG.Columns(1).Visible)
                 ' The refusal is the last window shown, and the saved setting stays false.
                 Assert.StartsWith("Start with Windows could not be changed: ", Shown.Last())
                 Assert.Equal("false", Setting("startwithwindows"))
             End Sub)
    End Sub

    <Fact>
    Public Sub APeriodBelowOneOrAnIntervalLongerThanThePeriodIsReset()
        OnUI(Sub()
                 StartProgram()
                 InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog)
                                                                    ' An averaging period of 0 is reset to 1; with that
                                                                    ' period, an interval of 1500 is refused and reset
                                                                    ' to 500.
                                                                    Typed(Dialog.AveragingPeriod, "0")
                                                                    Typed(Dialog.PingInterval, "1500")
                                                                End Sub)
                 Assert.Equal({"1", "500"}, {Setting("averagingperiod"), Setting("pinginterval")})
                 ' The reset interval reaches the running timer, not only the file.
                 Assert.Equal(500, Forms.Main.PingTimer.Interval)
             End Sub)
    End Sub

    <Fact>
    Public Sub AnEmailAccountIsAddedAndEdited()
        OnUI(Sub()
                 StartProgram()
                 InOptions(Function(Dialog) Dialog.EmailServers, Sub(Dialog)
                                                                     ' The account is created and filled in, then its
                                                                     ' server retyped as localhost; one saved account
                                                                     ' with that server shows the second edit updated it
                                                                     ' rather than adding another.
                                                                     Dialog.ButtonNewEmailAccount.PerformClick()
                                                                     Typed(Dialog.EmailName, "Local SMTP")
                                                                     Typed(Dialog.emailServer, "127.0.0.1")
                                                                     Typed(Dialog.emailPort, "2525")
                                                                     Typed(Dialog.EmailFrom, "monitor@localhost")
                                                                     Typed(Dialog.EmailTo, "admin@localhost")
                                                                     Typed(Dialog.emailServer, "localhost")
                                                                     Typed(Dialog.EmailUsername, "monitor")
                                                                     Typed(Dialog.emailPassword, "Pa55word!")
                                                                     Assert.Equal("Options", Dialog.Text)
                                                                 End Sub)
                 Dim Accounts As XmlNodeList = SavedSettings().SelectNodes("/clients/email")
                 Assert.Equal(1, Accounts.Count)
                 ' The password is stored encrypted; Decrypt must give back the typed text.
                 Assert.Equal("Pa55word!", Forms.Main.Decrypt(Accounts(0)("emailpassword").InnerText))
                 Assert.Equal({"Local SMTP", "localhost", "2525"}, {Accounts(0)("emailname").InnerText, Accounts(0)("emailserver").InnerText, Accounts(0)("emailsmtpport").InnerText})
                 ' With one account EmailTable has two rows, the account at index 1, as the next
                 ' test's count also shows.
                 Assert.Equal("localhost", Forms.Main.EmailTable.Rows(1)("EmailServer"))
             End Sub)
    End Sub

    <Fact>
    Public Sub ADuplicateAccountOrTheRemovalOfOneInUseIsRefused()
        OnUI(Sub()
                 ' An account and a client whose email alert names it are seeded, so removing that
                 ' account must be refused.
                 StartProgram(Sub(Settings)
                                  AddXml(Settings, AccountXml("Local SMTP"))
                                  AddXml(Settings, ClientXml("Mailed", "127.0.0.1", AlertXml("offline", "email", 60, Account:="Local SMTP")))
                              End Sub)
                 InOptions(Function(Dialog) Dialog.EmailServers, Sub(Dialog)
                                                                     Dialog.ButtonNewEmailAccount.PerformClick()
                                                                     ' The new account reuses the seeded name, so saving
                                                                     ' it is refused.
                                                                     Typed(Dialog.EmailName, "Local SMTP")
                                                                     Typed(Dialog.emailServer, "localhost")
                                                                     Typed(Dialog.emailPort, "25")
                                                                     Typed(Dialog.EmailFrom, "other@localhost")
                                                                     Typed(Dialog.EmailTo, "admin@localhost")
                                                                     ' Row 1 is the seeded account, the one the Mailed
                                                                     ' alert uses.
                                                                     RowClicked(Dialog.DGEmail, 1)
                                                                     Dialog.ButtonRemoveEmailAccount.PerformClick()
                                                                 End Sub)
                 ' Shown runs: two start-up entries, Options at 2, the duplicate refusal at 3 and
                 ' the removal refusal at 4.
                 Assert.Equal("The account description 'Local SMTP' already exists.", Shown(3))
                 Assert.StartsWith("The following alerts are using the email account you are trying to remove.", Shown(4))
                 Assert.Contains("Machine Name: Mailed", Shown(4))
                 Assert.Equal("127.0.0.1", SavedSettings().SelectSingleNode("/clients/email")("emailserver").InnerText)
                 Assert.Equal(1, SavedSettings().SelectNodes("/clients/email").Count)
                 Assert.Equal(2, Forms.Main.EmailTable.Rows.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ATemplateIsSavedAndReadBackAndAnEmptySubjectRemovesIt()
        ' The body spans two lines to test how the line break is stored.
        Dim Body As String = "First line" & Environment.NewLine & "Second line"
        OnUI(Sub()
                 StartProgram()
                 InOptions(Function(Dialog) Dialog.EmailTemplates, Sub(Dialog)
                                                                       ' Picking a template loads its fields; switching to
                                                                       ' Offline and back reloads Online, so the texts
                                                                       ' checked below were saved and read back.
                                                                       Typed(Dialog.Template, "Online")
                                                                       Typed(Dialog.TxtEmailSubject, "%name is back")
                                                                       Typed(Dialog.TxtEmailBody, Body)
                                                                       Typed(Dialog.Template, "Offline")
                                                                       Typed(Dialog.Template, "Online")
                                                                       Assert.Equal({"%name is back", Body}, {Dialog.TxtEmailSubject.Text, Dialog.TxtEmailBody.Text})
                                                                       ' Clearing the subject removes the template's
                                                                       ' subject element from the file, while its body
                                                                       ' stays.
                                                                       Typed(Dialog.TxtEmailSubject, "")
                                                                   End Sub)
                 Assert.Null(SavedSettings().SelectSingleNode("/clients/onlineemailsubject"))
                 ' The body is stored encrypted, and the line break comes back as %20.
                 Assert.Equal("First line%20Second line", Forms.Main.Decrypt(Setting("onlineemailbody")))
             End Sub)
    End Sub

    <Fact>
    Public Sub AColourIsSavedAndAValueOver255Refused()
        OnUI(Sub()
                 StartProgram()
                 ' The Options handler below opens this editor as a nested modal, so its handler
                 ' is registered first under its own title.
                 Answer("Color Editor", Sub(Window)
                                            Dim Editor As Global.SymeVia.OptionsColors = Window
                                            ' The grid's row is found by name in ColorTable;
                                            ' column 1 holds red, as the colorred checks show.
                                            Dim GridRow As Integer = Forms.Main.ColorTable.Rows.IndexOf(Forms.Main.ColorTable.Select("Name = 'grid'")(0))
                                            Editor.ColorDataGrid.CurrentCell = Editor.ColorDataGrid(1, GridRow)
                                            ' Each edit is saved at once: red becomes 200 while
                                            ' green and blue stay at 100.
                                            Editor.ColorDataGrid.CurrentCell.Value = 200
                                            Assert.Equal(" 200", Setting("color[colorname='grid']/colorred"))
                                            Assert.Equal(Color.FromArgb(200, 100, 100), Forms.Main.GetColor("grid"))
                                            ' 300 is out of range, so an error box is shown and
                                            ' the value is not saved, as checked after the dialogs
                                            ' close.
                                            Editor.ColorDataGrid.CurrentCell.Value = 300
                                            ' A colour in the file that lacks a value fails the save: the edit stays.
                                            Dim Settings As XmlDocument = SavedSettings()
                                            Dim Header As XmlNode = Settings.SelectSingleNode("/clients/color[colorname='header']")
                                            ' The header colour loses its green element, so the
                                            ' next save fails.
                                            Header.RemoveChild(Header("colorgreen"))
                                            Settings.Save(Forms.Main.machinesXMLPath)
                                            Editor.ColorDataGrid.CurrentCell.Value = 150
                                            ' The failed save leaves 150 in the cell.
                                            Assert.Equal(150, CInt(Editor.ColorDataGrid.CurrentCell.Value))
                                            Editor.Close()
                                        End Sub)
                 ' EditAlertRowColors on the Main Options tab opens the editor answered above;
                 ' Options closes only after the editor has closed.
                 InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog) Dialog.EditAlertRowColors.PerformClick())
                 ' The range error is second to last, followed by the save failure.
                 Assert.Equal("Error: RGB color values must be between 0 and 255", Shown(Shown.Count - 2))
                 Assert.NotEqual(" 300", Setting("color[colorname='grid']/colorred"))
                 Assert.StartsWith("Error: the colors could not be saved.", Shown.Last())
             End Sub)
    End Sub

End Class
