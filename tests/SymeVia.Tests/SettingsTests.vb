''' <summary>Settings export, and import of files from older versions through UpgradeXML.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' The eighteen colour names that 3.1.0 and 3.2.0 files carry; OldSettings writes each one with
    ''' red 10, green 20 and blue 30. None of them is latency1row, which AssertUpgraded expects the
    ''' upgrade to add.
    ''' </summary>
    Private Shared ReadOnly OldColours As String() = {"grid", "header", "heartbeatrow", "heartbeattext", "heartbeatofflineglobalrow", "heartbeatofflineglobaltext", "normalrow", "normaltext", "offlinerow", "offlinetext", "latencysoundthresholdrow", "latencysoundthresholdtext", "latencyemailthresholdrow", "latencyemailthresholdtext", "losssoundthresholdrow", "losssoundthresholdtext", "lossemailthresholdrow", "lossemailthresholdtext"}

    ''' <summary>Every element that Options saves, which a 4.0.0 file must hold.</summary>
    Private Shared ReadOnly Options As String() = {"deviationmode", "tableaddress", "tableip", "tableavg", "tablemin", "tablemax", "tablesent", "tablereply", "tablelost", "offlinealertsound", "onlinealertsound", "offlinealertemail", "onlinealertemail", "latencyalertsound", "latencyalertoksound", "latencyalertemail", "latencyalertokemail", "lossalertsound", "lossalertoksound", "lossalertemail", "lossalertokemail", "showgraph", "pinginterval", "averagingperiod", "webmonitor", "webmonitorinterval", "webmonitorpageinterval", "minimizetotray", "balloonalerts", "webmonitorgraphheight", "webmonitorgraph", "defaultgraph", "startminimized", "startwithwindows", "startasservice", "webmonitoruploadmethod", "webmonitorfilepath", "webmonitorftpserver", "webmonitorftpport", "webmonitorftpusername", "webmonitorftppassword", "webmonitorftpfilepath", "graphtype", "graphlinethickness", "graphlatencylimits", "graphmachineaverage", "graphmachinemovingaverage", "graphdeviationaverage", "graphdeviationmovingaverage", "webtableaddress", "webtableip", "webtableavg", "webtablemin", "webtablemax", "webtablesent", "webtablereply", "webtablelost", "autoupdate"}

    ''' <summary>
    ''' Builds sibling elements from name and text pairs read two at a time, so Elements("a", "1",
    ''' "b", "2") gives &lt;a&gt;1&lt;/a&gt;&lt;b&gt;2&lt;/b&gt;. No arguments give an empty string,
    ''' and an odd count makes the last name index past the array. Text is joined as given, without
    ''' escaping.
    ''' </summary>
    Private Shared Function Elements(ByVal ParamArray Pairs As String()) As String
        Dim Xml As String = ""
        For Index As Integer = 0 To Pairs.Length - 1 Step 2
            Xml &= "<" & Pairs(Index) & ">" & Pairs(Index + 1) & "</" & Pairs(Index) & ">"
        Next
        Return Xml
    End Function

    ''' <summary>
    ''' Builds one old-style client that holds its limits and thresholds as flat elements. The loss
    ''' elements are added only when WithLoss is set, so files from before 3.1.0 are built without
    ''' them.
    ''' </summary>
    Private Shared Function OldClient(ByVal Name As String, ByVal Address As String, ByVal WithLoss As Boolean) As String
        Dim Xml As String = Elements("name", Name, "address", Address, "offlinealertsoundlimit", "60", "offlinealertemaillimit", "300", "latencyalertsoundthreshold", "150", "latencyalertsoundresetthreshold", "140", "latencyalertsoundlimit", "10", "latencyalertemailthreshold", "200", "latencyalertemailresetthreshold", "190", "latencyalertemaillimit", "60")
        If WithLoss Then Xml &= Elements("lossalertsoundthreshold", "5", "lossalertsoundresetthreshold", "3", "lossalertsoundlimit", "120", "lossalertemailthreshold", "10", "lossalertemailresetthreshold", "8", "lossalertemaillimit", "120")
        Return "<client>" & Xml & "</client>"
    End Function

    ''' <summary>A settings file as an older version wrote it: before 3.1.0 (Version ""), 3.1.0 or 3.2.0.</summary>
    Private Shared Function OldSettings(ByVal Version As String) As String
        ' Mail settings sit flat under clients here, with the server in emailserver.
        ' AssertUpgraded expects that element to be gone and its value moved to email/emailname.
        Dim Xml As String = Elements("pinginterval", "1000", "averagingperiod", "60", "emailserver", "127.0.0.1", "emailfrom", "monitor@localhost", "emailto", "admin@localhost", "emailsmtpport", "2525", "offlineemailsubject", "%name is offline", "offlineemailbody", "%name has not answered for %timelimit.")
        For Each Flag As String In {"tableavg", "tablemin", "tablemax", "tablesent", "tablereply", "tablelost", "offlinealertsound", "onlinealertsound", "offlinealertemail", "onlinealertemail", "latencyalertsound", "latencyalertoksound", "latencyalertemail", "latencyalertokemail"}
            Xml &= Elements(Flag, "true")
        Next
        ' A file from before 3.1.0 stops here, with no machinesversion, no colours, no loss flags
        ' and a single client, so any heartbeats have to come from the upgrade.
        If Version = "" Then Return "<clients>" & Xml & OldClient("Imported", "127.0.0.1", False) & "</clients>"
        Xml &= Elements("machinesversion", Version, "lossalertsound", "true", "lossalertoksound", "true", "lossalertemail", "true", "lossalertokemail", "true")
        For Each Colour As String In OldColours
            Xml &= "<color>" & Elements("colorname", Colour, "colorred", "10", "colorgreen", "20", "colorblue", "30") & "</color>"
        Next
        ' Only 3.2.0 adds deviationmode and a graphcolor entry, so the theory covers both colour
        ' lists.
        If Version = "3.2.0" Then Xml &= Elements("deviationmode", "false") & "<color>" & Elements("colorname", "graphcolor", "colorred", "0", "colorgreen", "0", "colorblue", "255") & "</color>"
        ' 3.x files already carry both heartbeats ahead of Imported, which gives the row order the
        ' import test expects.
        Return "<clients>" & Xml & OldClient("Primary Heartbeat", "localhost", True) & OldClient("Secondary Heartbeat", "127.0.0.1", True) & OldClient("Imported", "127.0.0.1", True) & "</clients>"
    End Function

    Private Shared Function OldSettingsFile(ByVal Version As String) As String
        ' A new GUID in its 32-digit N form keeps each test's file apart from others in the shared
        ' temp folder.
        Dim OldFile As String = Path.Combine(Path.GetTempPath(), "symevia-settings-" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(OldFile, OldSettings(Version))
        Return OldFile
    End Function

    ''' <summary>Checks machines.xml holds the settings brought up to the current form.</summary>
    Private Shared Sub AssertUpgraded()
        Dim Settings As XmlDocument = SavedSettings()
        Assert.Equal(Forms.Main.LLProductVersion, Settings.SelectSingleNode("/clients/machinesversion").InnerText)
        ' Collects every Options element that is missing, so a failure lists all the names instead
        ' of stopping at the first.
        Assert.Empty(Options.Where(Function(Name) Settings.SelectSingleNode("/clients/" & Name) Is Nothing))
        Assert.Null(Settings.SelectSingleNode("/clients/emailserver"))
        Assert.Equal("127.0.0.1", Settings.SelectSingleNode("/clients/email/emailname").InnerText)
        ' The subject is stored in a form that Decrypt turns back into the original template.
        Assert.Equal("%name is offline", Forms.Main.Decrypt(Settings.SelectSingleNode("/clients/offlineemailsubject").InnerText))
        Assert.NotNull(Settings.SelectSingleNode("/clients/color[colorname='latency1row']"))
        Dim Imported As XmlNode = Settings.SelectSingleNode("/clients/client[name='Imported']")
        ' Imported gets nine alert elements, and its flat limit elements, checked here by
        ' offlinealertsoundlimit, are no longer there.
        Assert.Equal(9, Imported.SelectNodes("alert").Count)
        Assert.Null(Imported("offlinealertsoundlimit"))
        ' Trimming keeps whitespace around an ID from making two equal IDs look distinct.
        Dim IDs As List(Of String) = Settings.SelectNodes("//alertid").Cast(Of XmlNode).Select(Function(ID) ID.InnerText.Trim()).ToList()
        ' 27 is three clients at the nine alerts Imported has. Distinct makes any ID shared
        ' between alerts lower the count and fail the check.
        Assert.Equal(27, IDs.Distinct().Count())
    End Sub

    <Fact>
    Public Sub SettingsAreExported()
        ' A unique export path ensures the file compared below can only be the one this run wrote.
        Dim Export As String = Path.Combine(Path.GetTempPath(), "symevia-export-" & Guid.NewGuid().ToString("N") & ".xml")
        OnUI(Sub()
                 StartProgram()
                 ' The file dialog's answer is set up before the click that opens it.
                 Answer("Choose a Filename", ChooseFile(Export))
                 InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog) Dialog.ButtonExportSettings.PerformClick())
                 Dim Exported As New XmlDocument
                 Exported.Load(Export)
                 ' The export must give the same document as machines.xml, compared as whole outer
                 ' XML.
                 Assert.Equal(SavedSettings().OuterXml, Exported.OuterXml)
             End Sub)
    End Sub

    <Theory>
    <InlineData("3.1.0")>
    <InlineData("3.2.0")>
    Public Sub AnImportedFileIsBroughtUpToDateAndLoaded(ByVal Version As String)
        Dim OldFile As String = OldSettingsFile(Version)
        OnUI(Sub()
                 StartProgram()
                 Answer("Please Select a File", ChooseFile(OldFile))
                 InOptions(Function(Dialog) Dialog.MainOptions, Sub(Dialog) Dialog.ButtonImportSettings.PerformClick())
                 Assert.Contains("Version " & Version & " XML settings detected. Updating settings to 4.8.0", Shown)
                 AssertUpgraded()
                 ' The row "Name" comes first, then the clients in the order the old file lists
                 ' them.
                 Assert.Equal({"Name", "Primary Heartbeat", "Secondary Heartbeat", "Imported"}, Forms.Main.PingTable.Rows.Cast(Of DataRow).Select(Function(Machine) Machine("Name")))
                 Assert.False(Forms.Main.PingTimer.Enabled)
                 ' ToTable(True, "Name") keeps one row per distinct name, so equal counts mean no
                 ' colour name is held twice once the old colours are merged in.
                 Assert.Equal(Forms.Main.ColorTable.Rows.Count, Forms.Main.ColorTable.DefaultView.ToTable(True, "Name").Rows.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub AFileFromBefore310IsBroughtUpToDate()
        ' Its upgrade adds heartbeats on outside hosts, so the settings are upgraded but not loaded.
        Dim OldFile As String = OldSettingsFile("")
        OnUI(Sub()
                 StartProgram()
                 ' UpgradeXML is called directly rather than through the import button, so only
                 ' the upgrade runs.
                 Forms.Main.UpgradeXML(OldFile)
                 ' The message names 4.0.0, yet AssertUpgraded still expects machinesversion to
                 ' equal the current product version.
                 Assert.Contains("Pre-version 3.1.0 XML settings detected. Updating settings to 4.0.0.", Shown)
                 AssertUpgraded()
             End Sub)
    End Sub

End Class
