' Brings an older settings XML file up to the current layout, working in place on machinesXMLPath.
' A file with no machinesversion element runs the whole chain: defaults for colors, two heartbeat
' clients and per-client loss settings are added; the 3.1.0 step adds a marker and a graph color;
' the 3.2.0 step encrypts email texts, renames threshold colors, gathers the email settings into
' one email element and turns each client's flat thresholds into alert elements; and the 4.0.0
' step adds any top-level setting that is still missing. Files with a known marker jump into that
' chain with GoTo at the matching label, so each entry point also runs every step after it. The
' in-memory XmlDocument is saved before each run of UpdateXMLNode or CheckAndAppendXML calls and
' is reloaded from the file after them.
Imports System.Net.Mail
Imports System.Threading
Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml
Imports System.ServiceProcess


Partial Public Class Main
    Inherits Form

#Region "Read/Parse/Write XML"
    ''' <summary>
    ''' After the copy below, the named file is machinesXMLPath, and every later read, save and
    ''' helper call uses that path. The method does not catch errors, so a missing required element
    ''' or a malformed fragment throws partway through, and any steps already saved stay on disk.
    ''' </summary>
    Public Sub UpgradeXML(ByVal inputXMLFileName As String)

        ' An imported file replaces the settings file first, so that the steps below, which read
        ' and write machinesXMLPath as well as the file named here, all work on the one file.
        If inputXMLFileName <> machinesXMLPath Then
            ' The third argument makes Copy overwrite the current settings file; if the copy
            ' fails, the exception comes before any other step runs.
            IO.File.Copy(inputXMLFileName, machinesXMLPath, True)
            inputXMLFileName = machinesXMLPath
        End If

        Dim tmpXML As XmlDocument = New XmlDocument()
        ' With no resolver, the loader does not fetch external DTDs or entities that the file
        ' refers to.
        tmpXML.XmlResolver = Nothing
        tmpXML.Load(inputXMLFileName)
        ' Only a machinesversion child of a root named clients counts. A file without it, or with
        ' another root name, takes the pre-3.1.0 branch.
        Dim tmpNode As XmlNode = tmpXML.SelectSingleNode("/clients/machinesversion")
        ' tmpCL only puts each element on its own line in the written file. tmpString is one
        ' buffer, reused for every XML fragment built below.
        Dim tmpCL As String = Environment.NewLine
        Dim tmpString As String = tmpCL


        If tmpNode IsNot Nothing Then
            ' InnerText is matched exactly, so a newer marker, or one with stray spaces, falls to
            ' Case Else. It then gets only the 4.0.0 step, which appends settings whose element is
            ' not found and then sets the marker.
            Select Case tmpNode.InnerText
                Case "3.1.0"
                    ' The message names LLProductVersion as the target, the same value that is
                    ' written as the marker at the very end.
                    MessageBox.Show("Version 3.1.0 XML settings detected. Updating settings to " & LLProductVersion)
                    ' The labels sit inside the Else branch below. Each GoTo enters the upgrade
                    ' chain at its version's step and runs every later step in order.
                    GoTo At310

                Case "3.2.0"
                    MessageBox.Show("Version 3.2.0 XML settings detected. Updating settings to " & LLProductVersion)
                    GoTo At320

                Case "3.5.0"
                    MessageBox.Show("Version 3.5.0 XML settings detected. Updating settings to " & LLProductVersion)
                    ' A 3.5.0 file is handled exactly like a 3.2.0 file: it enters at At320 and
                    ' skips the marker and graphcolor step.
                    GoTo At320

                Case "4.0.0"
                    ' 4.0.0 and any unrecognised marker both go straight to the last step, with no
                    ' message box.
                    GoTo At400

                Case Else
                    GoTo At400

            End Select

        Else
            'upgrade XML settings - pre 3.1.0 version
            MessageBox.Show("Pre-version 3.1.0 XML settings detected. Updating settings to 4.0.0.")

            ' The top-level loss alert toggles, all true, start the block of defaults that goes
            ' into /clients for files that have no version marker.
            tmpString = tmpString & _
            ("<lossalertsound>true</lossalertsound>") & tmpCL & _
            ("<lossalertoksound>true</lossalertoksound>") & tmpCL & _
            ("<lossalertemail>true</lossalertemail>") & tmpCL & _
            ("<lossalertokemail>true</lossalertokemail>") & tmpCL

            'build XML string to write
            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>grid</colorname>") & tmpCL & _
            ("<colorred>100</colorred>") & tmpCL & _
            ("<colorgreen>100</colorgreen>") & tmpCL & _
            ("<colorblue>100</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            ' Eighteen color entries are built in this branch, from grid through
            ' lossemailthresholdtext. Each holds a colorname plus red, green and blue values, and
            ' later steps find an entry only by its colorname text.
            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>header</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>255</colorgreen>") & tmpCL & _
            ("<colorblue>255</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>heartbeatrow</colorname>") & tmpCL & _
            ("<colorred>50</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>heartbeattext</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>150</colorgreen>") & tmpCL & _
            ("<colorblue>150</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>heartbeatofflineglobalrow</colorname>") & tmpCL & _
            ("<colorred>128</colorred>") & tmpCL & _
            ("<colorgreen>128</colorgreen>") & tmpCL & _
            ("<colorblue>128</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>heartbeatofflineglobaltext</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>255</colorgreen>") & tmpCL & _
            ("<colorblue>255</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>normalrow</colorname>") & tmpCL & _
            ("<colorred>0</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>normaltext</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>255</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>offlinerow</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>offlinetext</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>255</colorgreen>") & tmpCL & _
            ("<colorblue>255</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            ' The eight threshold colors (latency and loss, sound and email, row and text) get
            ' long names here. The 3.2.0 step renames them to latency1, latency2, loss1 and loss2
            ' names, so a name changed here must also change in those renames.
            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>latencysoundthresholdrow</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>255</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>latencysoundthresholdtext</colorname>") & tmpCL & _
            ("<colorred>0</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>latencyemailthresholdrow</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>165</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>latencyemailthresholdtext</colorname>") & tmpCL & _
            ("<colorred>0</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>losssoundthresholdrow</colorname>") & tmpCL & _
            ("<colorred>135</colorred>") & tmpCL & _
            ("<colorgreen>206</colorgreen>") & tmpCL & _
            ("<colorblue>250</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>losssoundthresholdtext</colorname>") & tmpCL & _
            ("<colorred>0</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>0</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>lossemailthresholdrow</colorname>") & tmpCL & _
            ("<colorred>0</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>255</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>lossemailthresholdtext</colorname>") & tmpCL & _
            ("<colorred>255</colorred>") & tmpCL & _
            ("<colorgreen>255</colorgreen>") & tmpCL & _
            ("<colorblue>255</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            ' Two default clients follow. The first one's name, Primary Heartbeat, is the same
            ' text the 4.0.0 step writes as defaultgraph when that setting is missing.
            tmpString = tmpString & _
            ("<client>") & tmpCL & _
            ("<name>Primary Heartbeat</name>") & tmpCL & _
            ("<address>internic.net</address>") & tmpCL & _
            ("<offlinealertsoundlimit>60</offlinealertsoundlimit>") & tmpCL

            ' Each client carries eleven flat threshold and limit elements. The 3.2.0 step reads
            ' every one of them without checking for Nothing and removes it, so every name written
            ' here must be one that step looks up.
            tmpString = tmpString & _
            ("<offlinealertemaillimit>300</offlinealertemaillimit>") & tmpCL & _
            ("<latencyalertsoundthreshold>150</latencyalertsoundthreshold>") & tmpCL & _
            ("<latencyalertsoundresetthreshold>140</latencyalertsoundresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<latencyalertsoundlimit>10</latencyalertsoundlimit>") & tmpCL & _
            ("<latencyalertemailthreshold>200</latencyalertemailthreshold>") & tmpCL & _
            ("<latencyalertemailresetthreshold>190</latencyalertemailresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<latencyalertemaillimit>60</latencyalertemaillimit>") & tmpCL & _
            ("<lossalertsoundthreshold>5</lossalertsoundthreshold>") & tmpCL & _
            ("<lossalertsoundresetthreshold>3</lossalertsoundresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<lossalertsoundlimit>120</lossalertsoundlimit>") & tmpCL & _
            ("<lossalertemailthreshold>10</lossalertemailthreshold>") & tmpCL & _
            ("<lossalertemailresetthreshold>8</lossalertemailresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<lossalertemaillimit>120</lossalertemaillimit>") & tmpCL & _
            ("</client>") & tmpCL

            ' The second default client uses the same values as the first; only its name and
            ' address differ.
            tmpString = tmpString & _
            ("<client>") & tmpCL & _
            ("<name>Secondary Heartbeat</name>") & tmpCL & _
            ("<address>bc.net</address>") & tmpCL & _
            ("<offlinealertsoundlimit>60</offlinealertsoundlimit>") & tmpCL

            tmpString = tmpString & _
            ("<offlinealertemaillimit>300</offlinealertemaillimit>") & tmpCL & _
            ("<latencyalertsoundthreshold>150</latencyalertsoundthreshold>") & tmpCL & _
            ("<latencyalertsoundresetthreshold>140</latencyalertsoundresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<latencyalertsoundlimit>10</latencyalertsoundlimit>") & tmpCL & _
            ("<latencyalertemailthreshold>200</latencyalertemailthreshold>") & tmpCL & _
            ("<latencyalertemailresetthreshold>190</latencyalertemailresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<latencyalertemaillimit>60</latencyalertemaillimit>") & tmpCL & _
            ("<lossalertsoundthreshold>5</lossalertsoundthreshold>") & tmpCL & _
            ("<lossalertsoundresetthreshold>3</lossalertsoundresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<lossalertsoundlimit>120</lossalertsoundlimit>") & tmpCL & _
            ("<lossalertemailthreshold>10</lossalertemailthreshold>") & tmpCL & _
            ("<lossalertemailresetthreshold>8</lossalertemailresetthreshold>") & tmpCL

            tmpString = tmpString & _
            ("<lossalertemaillimit>120</lossalertemaillimit>") & tmpCL & _
            ("</client>") & tmpCL

            ' The whole string is parsed as one fragment, so its markup must be balanced. A
            ' malformed string throws here, before anything is inserted.
            Dim tmpXMLFragment As XmlDocumentFragment = tmpXML.CreateDocumentFragment()
            tmpXMLFragment.InnerXml = tmpString
            ' create a node in the mentioned parent node "/clients" 
            Dim tmpParentNode As XmlNode = tmpXML.DocumentElement
            ' Inserting before the first child puts the defaults ahead of the file's own elements.
            ' If /clients is empty, FirstChild is Nothing and InsertBefore appends at the end
            ' instead.
            tmpParentNode.InsertBefore(tmpXMLFragment, tmpParentNode.FirstChild)

            ' The list is taken after the insert, so it includes the two default clients. They
            ' already carry loss settings, so the test below skips them.
            Dim tmpNodeList As XmlNodeList = tmpXML.SelectNodes("/clients/client")
            'Using multiple nodes method
            Dim tmpChildNode As XmlNode = Nothing
            For Each tmpChildNode In tmpNodeList

                Dim tmpLossThresholdNode As XmlNode = tmpChildNode.SelectSingleNode("lossalertsoundthreshold")
                ' Only lossalertsoundthreshold is tested. A client that has it must also have the
                ' other five loss elements, because the 3.2.0 step reads all six without checks.
                If tmpLossThresholdNode Is Nothing Then
                    ' These defaults match the ones given to the two default clients: 5, 3 and 120
                    ' for sound, and 10, 8 and 120 for email.
                    tmpString = ("<lossalertsoundthreshold>5</lossalertsoundthreshold>") & tmpCL & _
                            ("<lossalertsoundresetthreshold>3</lossalertsoundresetthreshold>") & tmpCL

                    tmpString = tmpString & _
                    ("<lossalertsoundlimit>120</lossalertsoundlimit>") & tmpCL & _
                    ("<lossalertemailthreshold>10</lossalertemailthreshold>") & tmpCL & _
                    ("<lossalertemailresetthreshold>8</lossalertemailresetthreshold>") & tmpCL

                    tmpString = tmpString & _
                    ("<lossalertemaillimit>120</lossalertemaillimit>") & tmpCL

                    ' Inserting a document fragment moves its children out of it. The fragment
                    ' emptied by the insert above can therefore be refilled here, once for each
                    ' client that needs it.
                    tmpXMLFragment.InnerXml = tmpString
                    tmpChildNode.AppendChild(tmpXMLFragment)
                End If

            Next

At310:

            ' Adds a machinesversion marker, deviationmode off and the graphcolor entry at the end
            ' of /clients, after the defaults that were put at the front. A 3.1.0 file's own
            ' marker is taken out first, so the file keeps one.
            If tmpNode IsNot Nothing Then tmpNode.ParentNode.RemoveChild(tmpNode)
            ' The marker written here is 3.2.0. Later steps pass 4.0.0, and finally
            ' LLProductVersion, to UpdateXMLNode for this same element.
            tmpString = tmpCL & _
        "<machinesversion>3.2.0</machinesversion>" & tmpCL & _
        "<deviationmode>false</deviationmode>" & tmpCL

            tmpString = tmpString & _
            ("<color>") & tmpCL & _
            ("<colorname>graphcolor</colorname>") & tmpCL & _
            ("<colorred>0</colorred>") & tmpCL & _
            ("<colorgreen>0</colorgreen>") & tmpCL & _
            ("<colorblue>255</colorblue>") & tmpCL & _
            ("</color>") & tmpCL

            ' Both the fragment and tmpParentNode are assigned again here because a GoTo to At310
            ' skips the lines above that first set them.
            tmpXMLFragment = tmpXML.CreateDocumentFragment()
            tmpXMLFragment.InnerXml = tmpString
            tmpParentNode = tmpXML.DocumentElement
            tmpParentNode.AppendChild(tmpXMLFragment)

            ' Saving here puts the pre-3.1.0 and 3.1.0 changes on disk before the 3.2.0 step,
            ' which reads the file with XmlReader rather than through tmpXML.
            tmpXML.Save(machinesXMLPath)

' This is the entry for 3.2.0 and 3.5.0 files, and the fall-through from the step above.
At320:

            'theoretically we have version 3.2.0 XML, but need to read encrypted values.

            'alternate encrypted values
            tmpString = ""
            ' Read also visits text nodes and end tags. Only nodes whose Name equals one of the
            ' listed email element names are acted on, and these names match at any depth in the
            ' file.
            Using tmpXMLReader As XmlReader = XmlReader.Create(machinesXMLPath)
                Do While (tmpXMLReader.Read())
                    Select Case tmpXMLReader.Name
                        Case "offlineemailsubject"
                            ' Each matched element's text is passed through Encrypt and kept in
                            ' the form's field. If an element is absent from the file, its field
                            ' keeps whatever value it already had, and that value is still passed
                            ' on below.
                            OfflineAlertEmailSubject = Encrypt(tmpXMLReader.ReadString)

                        Case "offlineemailbody"
                            OfflineAlertEmailBody = Encrypt(tmpXMLReader.ReadString)

                        Case "onlineemailsubject"
                            OnlineAlertEmailSubject = Encrypt(tmpXMLReader.ReadString)

                        Case "onlineemailbody"
                            OnlineAlertEmailBody = Encrypt(tmpXMLReader.ReadString)

                        Case "latencyemailsubject"
                            LatencyAlertEmailSubject = Encrypt(tmpXMLReader.ReadString)

                        Case "latencyemailbody"
                            LatencyAlertEmailBody = Encrypt(tmpXMLReader.ReadString)

                        Case "latencyokemailsubject"
                            LatencyAlertEmailResetSubject = Encrypt(tmpXMLReader.ReadString)

                        Case "latencyokemailbody"
                            LatencyAlertEmailResetBody = Encrypt(tmpXMLReader.ReadString)

                        Case "lossemailsubject"
                            LossAlertEmailSubject = Encrypt(tmpXMLReader.ReadString)

                        Case "lossemailbody"
                            LossAlertEmailBody = Encrypt(tmpXMLReader.ReadString)

                        Case "lossokemailsubject"
                            LossAlertEmailResetSubject = Encrypt(tmpXMLReader.ReadString)

                        Case "lossokemailbody"
                            LossAlertEmailResetBody = Encrypt(tmpXMLReader.ReadString)

                    End Select
                Loop
            End Using

            'rewrite encrypted values
            UpdateXMLNode("/clients/offlineemailsubject", OfflineAlertEmailSubject)
            ' Every path here sits directly under /clients, so these texts are expected as
            ' top-level elements, even though the reader above matched them at any depth.
            UpdateXMLNode("/clients/offlineemailbody", OfflineAlertEmailBody)

            UpdateXMLNode("/clients/onlineemailsubject", OnlineAlertEmailSubject)
            UpdateXMLNode("/clients/onlineemailbody", OnlineAlertEmailBody)

            UpdateXMLNode("/clients/latencyemailsubject", LatencyAlertEmailSubject)
            UpdateXMLNode("/clients/latencyemailbody", LatencyAlertEmailBody)

            UpdateXMLNode("/clients/latencyokemailsubject", LatencyAlertEmailResetSubject)
            UpdateXMLNode("/clients/latencyokemailbody", LatencyAlertEmailResetBody)

            UpdateXMLNode("/clients/lossemailsubject", LossAlertEmailSubject)
            UpdateXMLNode("/clients/lossemailbody", LossAlertEmailBody)

            UpdateXMLNode("/clients/lossokemailsubject", LossAlertEmailResetSubject)
            UpdateXMLNode("/clients/lossokemailbody", LossAlertEmailResetBody)

            'Web Monitor Options
            CheckAndAppendXML(machinesXMLPath, "/clients", "/showgraph", "<showgraph>true</showgraph>")
            CheckAndAppendXML(machinesXMLPath, "/clients", "/webmonitor", "<webmonitor>false</webmonitor>")
            CheckAndAppendXML(machinesXMLPath, "/clients", "/webmonitorinterval", "<webmonitorinterval>15</webmonitorinterval>")
            CheckAndAppendXML(machinesXMLPath, "/clients", "/webmonitorpageinterval", "<webmonitorpageinterval>15</webmonitorpageinterval>")
            CheckAndAppendXML(machinesXMLPath, "/clients", "/webmonitorfilepath", "<webmonitorfilepath>c:\ping.htm</webmonitorfilepath>")

            ' The predicate [colorname='graphcolor2'] picks a color element by the text of its
            ' colorname child. Every color entry in this file is identified this way.
            CheckAndAppendXML(machinesXMLPath, "/clients", "/color[colorname='graphcolor2']", _
                "<color>" & tmpCL & _
                "<colorname>graphcolor2</colorname>" & tmpCL & _
                "<colorred>0</colorred>" & tmpCL & _
                "<colorgreen>0</colorgreen>" & tmpCL & _
                "<colorblue>128</colorblue>" & tmpCL & _
                "</color>" & tmpCL _
            )

            ' Each path selects the colorname child of the color whose colorname equals the old
            ' name, and passes the new name for it. Sound thresholds become 1 and email thresholds
            ' become 2; for example, latencysoundthresholdtext becomes latency1text.
            UpdateXMLNode("/clients/color[colorname='latencysoundthresholdtext']/colorname", "latency1text")
            UpdateXMLNode("/clients/color[colorname='latencysoundthresholdrow']/colorname", "latency1row")
            UpdateXMLNode("/clients/color[colorname='latencyemailthresholdtext']/colorname", "latency2text")
            UpdateXMLNode("/clients/color[colorname='latencyemailthresholdrow']/colorname", "latency2row")
            UpdateXMLNode("/clients/color[colorname='losssoundthresholdtext']/colorname", "loss1text")
            UpdateXMLNode("/clients/color[colorname='losssoundthresholdrow']/colorname", "loss1row")
            UpdateXMLNode("/clients/color[colorname='lossemailthresholdtext']/colorname", "loss2text")
            UpdateXMLNode("/clients/color[colorname='lossemailthresholdrow']/colorname", "loss2row")

            ' This reloads the document from the file and drops the in-memory copy, so the email
            ' and alert rework below starts from what is on disk now.
            tmpXML.Load(inputXMLFileName)

            'add email server
            'consolidate email server, from, to
            tmpString = "<email>" & tmpCL

            ' emailserver, emailfrom, emailto and emailsmtpport must all exist under /clients. If
            ' one is missing, SelectSingleNode returns Nothing and reading its InnerText throws.
            tmpParentNode = tmpXML.SelectSingleNode("/clients")
            tmpChildNode = tmpParentNode.SelectSingleNode("emailserver")

            ' The server name is kept because it is written three times: as emailname and as
            ' emailserver in the new email element, and as alertemailname in every email alert
            ' below. That shared text ties those alerts to this email entry.
            Dim tmpEmailServerName As String = tmpChildNode.InnerText
            tmpString = tmpString & "<emailname>" & tmpEmailServerName & "</emailname>" & tmpCL
            ' Each old top-level element is removed once its value is copied, so the file keeps
            ' only the copy inside the new email element.
            tmpChildNode.ParentNode.RemoveChild(tmpChildNode)

            tmpChildNode = tmpParentNode.SelectSingleNode("emailfrom")
            tmpString = tmpString & "<emailfrom>" & tmpChildNode.InnerText & "</emailfrom>" & tmpCL
            tmpChildNode.ParentNode.RemoveChild(tmpChildNode)

            tmpChildNode = tmpParentNode.SelectSingleNode("emailto")
            tmpString = tmpString & "<emailto>" & tmpChildNode.InnerText & "</emailto>" & tmpCL
            tmpChildNode.ParentNode.RemoveChild(tmpChildNode)

            tmpString = tmpString & "<emailserver>" & tmpEmailServerName & "</emailserver>" & tmpCL

            ' Password and user name are optional. Only the password is passed through Encrypt
            ' before it is stored.
            If (tmpParentNode.SelectSingleNode("emailpassword") IsNot Nothing) Then
                tmpChildNode = tmpParentNode.SelectSingleNode("emailpassword")
                'password encrypted
                tmpString = tmpString & "<emailpassword>" & Encrypt(tmpChildNode.InnerText) & "</emailpassword>" & tmpCL
                tmpChildNode.ParentNode.RemoveChild(tmpChildNode)
            End If

            If (tmpParentNode.SelectSingleNode("emailusername") IsNot Nothing) Then
                tmpChildNode = tmpParentNode.SelectSingleNode("emailusername")
                tmpString = tmpString & "<emailusername>" & tmpChildNode.InnerText & "</emailusername>" & tmpCL
                tmpChildNode.ParentNode.RemoveChild(tmpChildNode)
            End If

            tmpChildNode = tmpParentNode.SelectSingleNode("emailsmtpport")
            tmpString = tmpString & "<emailsmtpport>" & tmpChildNode.InnerText & "</emailsmtpport>" & tmpCL
            tmpChildNode.ParentNode.RemoveChild(tmpChildNode)

            tmpString = tmpString & "</email>" & tmpCL

            tmpXMLFragment = tmpXML.CreateDocumentFragment()
            ' The new email element is appended at the end of /clients, after the clients and the
            ' other settings.
            tmpXMLFragment.InnerXml = tmpString
            ' create a node in the mentioned parent node "/clients" 
            tmpParentNode.AppendChild(tmpXMLFragment)


            'create alert nodes
            Dim alertCounter As Integer = 0
            ' alertCounter is set once, before this loop, so alert ids run on across clients
            ' instead of restarting for each one. With the two default clients, the first gets ids
            ' 0 to 8 and the second gets 9 to 17.
            tmpNodeList = tmpXML.SelectNodes("/clients/client")
            'Using multiple nodes method
            For Each tmpChildNode In tmpNodeList

                'begin semi-brute force section
                'offline alert
                'sound
                tmpString = ("<deviationexclude>false</deviationexclude>") & tmpCL

                ' Each client gets deviationexclude false and nine alerts: offline, latency and
                ' packetloss, each with a visual, a sound and an email action.
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>offline</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>visual</alertaction>") & tmpCL
                ' The visual alert copies the old sound limit but leaves that element in place.
                ' The sound alert reads the same element again and then removes it. If the two
                ' were swapped, the second lookup would return Nothing and throw.
                Dim tmpOldAlertNode As XmlNode = tmpChildNode.SelectSingleNode("offlinealertsoundlimit")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL

                ' Str puts a leading space before a non-negative number, so the stored id text is
                ' " 0", " 1" and so on, not "0", "1".
                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>offline</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>sound</alertaction>") & tmpCL
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("offlinealertsoundlimit")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'email
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>offline</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>email</alertaction>") & tmpCL
                ' Offline alerts carry only a threshold, with no reset threshold or limit, because
                ' each old offline action had a single limit element. For a default client this
                ' gives 60 for visual and sound, and 300 for email.
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("offlinealertemaillimit")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpString = tmpString & ("<alertemailname>") & tmpEmailServerName & ("</alertemailname>") & tmpCL

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'latency alert
                'sound visual
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>latency</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>visual</alertaction>") & tmpCL
                ' The latency visual alert takes the sound threshold and reset threshold (150 and
                ' 140 for a default client) without removing them, because the sound alert reads
                ' them next.
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertsoundthreshold")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertsoundresetthreshold")
                tmpString = tmpString & ("<alertresetthreshold>") & tmpOldAlertNode.InnerText & ("</alertresetthreshold>") & tmpCL

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertsoundlimit")
                ' The visual alert's limit is always written as 0, whatever the old sound limit
                ' holds.
                tmpString = tmpString & ("<alertlimit>0</alertlimit>") & tmpCL

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'sound
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>latency</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>sound</alertaction>") & tmpCL
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertsoundthreshold")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertsoundresetthreshold")
                tmpString = tmpString & ("<alertresetthreshold>") & tmpOldAlertNode.InnerText & ("</alertresetthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertsoundlimit")
                ' For a default client, the latency sound alert ends up with threshold 150, reset
                ' 140 and limit 10. All three old elements are gone after this alert.
                tmpString = tmpString & ("<alertlimit>") & tmpOldAlertNode.InnerText & ("</alertlimit>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'email
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>latency</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>email</alertaction>") & tmpCL
                ' Email thresholds have their own old elements. For a default client this alert
                ' gets 200, 190 and limit 60, and it names the server kept above.
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertemailthreshold")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertemailresetthreshold")
                tmpString = tmpString & ("<alertresetthreshold>") & tmpOldAlertNode.InnerText & ("</alertresetthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("latencyalertemaillimit")
                tmpString = tmpString & ("<alertlimit>") & tmpOldAlertNode.InnerText & ("</alertlimit>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpString = tmpString & ("<alertemailname>") & tmpEmailServerName & ("</alertemailname>") & tmpCL

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                '>packetloss<
                'sound visual
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>packetloss</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>visual</alertaction>") & tmpCL
                ' Packet loss follows the same pattern as latency. For a default client the values
                ' are 5, 3 and limit 0 for visual; 5, 3 and 120 for sound; and 10, 8 and 120 for
                ' email. Again the visual alert reads before the sound alert removes.
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertsoundthreshold")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertsoundresetthreshold")
                tmpString = tmpString & ("<alertresetthreshold>") & tmpOldAlertNode.InnerText & ("</alertresetthreshold>") & tmpCL

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertsoundlimit")
                tmpString = tmpString & ("<alertlimit>0</alertlimit>") & tmpCL

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'sound
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>packetloss</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>sound</alertaction>") & tmpCL
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertsoundthreshold")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertsoundresetthreshold")
                tmpString = tmpString & ("<alertresetthreshold>") & tmpOldAlertNode.InnerText & ("</alertresetthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertsoundlimit")
                tmpString = tmpString & ("<alertlimit>") & tmpOldAlertNode.InnerText & ("</alertlimit>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'email
                tmpString = tmpString & ("<alert>") & tmpCL
                tmpString = tmpString & ("<alerttype>packetloss</alerttype>") & tmpCL
                tmpString = tmpString & ("<alertaction>email</alertaction>") & tmpCL
                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertemailthreshold")
                tmpString = tmpString & ("<alertthreshold>") & tmpOldAlertNode.InnerText & ("</alertthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertemailresetthreshold")
                tmpString = tmpString & ("<alertresetthreshold>") & tmpOldAlertNode.InnerText & ("</alertresetthreshold>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpOldAlertNode = tmpChildNode.SelectSingleNode("lossalertemaillimit")
                tmpString = tmpString & ("<alertlimit>") & tmpOldAlertNode.InnerText & ("</alertlimit>") & tmpCL
                tmpOldAlertNode.ParentNode.RemoveChild(tmpOldAlertNode)

                tmpString = tmpString & ("<alertemailname>") & tmpEmailServerName & ("</alertemailname>") & tmpCL

                tmpString = tmpString & ("<alertid>") & Str(alertCounter) & ("</alertid>") & tmpCL
                alertCounter += 1
                tmpString = tmpString & ("</alert>") & tmpCL

                'create XML node from string and append to machine node
                tmpXMLFragment.InnerXml = tmpString
                ' By the time the fragment is appended, all eleven old threshold and limit
                ' elements of this client have been removed, so the client holds only the new
                ' alert elements.
                tmpChildNode.AppendChild(tmpXMLFragment)

            Next

            ' The rework is saved to disk first. The marker change that follows goes through
            ' UpdateXMLNode, not through tmpXML.
            tmpXML.Save(inputXMLFileName)
            UpdateXMLNode("/clients/machinesversion", "4.0.0")

' Every path ends here. This step only adds top-level settings whose element is not found, each
' with a default value.
At400:

            'Set toggles to false
            Dim deviationMode As Boolean = False
            ' Each flag records whether an element of that name appears anywhere in the file. All
            ' flags start False, and the scan below sets them.
            Dim minimizeToTray As Boolean = False
            Dim balloonAlerts As Boolean = False
            Dim webGraphHeight As Boolean = False
            Dim webGraph As Boolean = False
            Dim defaultGraph As Boolean = False

            Dim startMinimized As Boolean = False
            Dim startWithWindows As Boolean = False
            Dim startAsService As Boolean = False

            'web monitor options
            Dim webMonitorUploadMethod As Boolean = False
            Dim ftpServer As Boolean = False
            Dim ftpPort As Boolean = False
            Dim ftpUser As Boolean = False
            Dim ftpPass As Boolean = False
            Dim ftpPath As Boolean = False

            Dim graphType As Boolean = False
            Dim graphLineThickness As Boolean = False
            Dim graphMachineLine As Boolean = False
            Dim graphLatencyLimits As Boolean = False
            Dim graphMachineAverage As Boolean = False
            Dim graphMachineMovingAverage As Boolean = False
            Dim graphDeviationAverage As Boolean = False
            Dim graphDeviationMovingAverage As Boolean = False
            Dim graphMachineAvgLine As Boolean = False
            Dim graphDeviationAvgLine As Boolean = False

            Dim tableAddress As Boolean = False
            Dim tableIPAddress As Boolean = False

            Dim webTableAddress As Boolean = False
            Dim webTableIPAddress As Boolean = False
            Dim webTableAvgPing As Boolean = False
            Dim webTableMinPing As Boolean = False
            Dim webTableMaxPing As Boolean = False
            Dim webTableSentPackets As Boolean = False
            Dim webTableReplyPackets As Boolean = False
            Dim webTableLostPackets As Boolean = False

            Dim tmpColorName As String = ""

            ' The scan matches XmlReader.Name, which is case-sensitive and ignores where the node
            ' sits in the tree. An element of the same name inside a client therefore also counts
            ' as present.
            Using tmpXMLReader As XmlReader = XmlReader.Create(machinesXMLPath)

                Do While (tmpXMLReader.Read())
                    Select Case tmpXMLReader.Name
                        Case "deviationmode"
                            deviationMode = True
                        Case "minimizetotray"
                            minimizeToTray = True
                        Case "balloonalerts"
                            balloonAlerts = True
                        Case "webmonitorgraphheight"
                            ' When webmonitorgraphheight is missing, a height of 100 is added.
                            webGraphHeight = True
                        Case "webmonitorgraph"
                            webGraph = True

                        Case "defaultgraph"
                            defaultGraph = True

                        Case "startminimized"
                            startMinimized = True
                        Case "startwithwindows"
                            startWithWindows = True
                        Case "startasservice"
                            startAsService = True

                        Case "webmonitoruploadmethod"
                            webMonitorUploadMethod = True
                        Case "webmonitorftpserver"
                            ftpServer = True
                        Case "webmonitorftpport"
                            ftpPort = True
                        Case "webmonitorftpusername"
                            ftpUser = True
                        Case "webmonitorftppassword"
                            ftpPass = True
                        Case "webmonitorftpfilepath"
                            ftpPath = True

                        Case "graphtype"
                            graphType = True
                        Case "graphlinethickness"
                            graphLineThickness = True
                        Case "graphlatencylimits"
                            graphLatencyLimits = True
                        Case "graphmachineaverage"
                            graphMachineAverage = True
                        Case "graphmachinemovingaverage"
                            graphMachineMovingAverage = True
                        Case "graphdeviationaverage"
                            graphDeviationAverage = True
                        Case "graphdeviationmovingaverage"
                            graphDeviationMovingAverage = True

                        ' Three graph colors have no element of their own and are found by the
                        ' text of any colorname element. For example, a color whose colorname is
                        ' graphline sets graphMachineLine.
                        Case "colorname"
                            'get color name
                            tmpColorName = tmpXMLReader.ReadString() 'reads the element value and moves cursor to the next element

                            If tmpColorName = "graphline" Then
                                graphMachineLine = True
                            End If

                            If tmpColorName = "graphmachineaverageline" Then
                                graphMachineAvgLine = True
                            End If

                            If tmpColorName = "graphdeviationaverageline" Then
                                graphDeviationAvgLine = True
                            End If

                        Case "tableaddress"
                            tableAddress = True
                        Case "tableip"
                            tableIPAddress = True

                        Case "webtableaddress"
                            webTableAddress = True
                        Case "webtableip"
                            webTableIPAddress = True
                        Case "webtableavg"
                            webTableAvgPing = True
                        Case "webtablemin"
                            webTableMinPing = True
                        Case "webtablemax"
                            webTableMaxPing = True
                        Case "webtablesent"
                            webTableSentPackets = True
                        Case "webtablereply"
                            webTableReplyPackets = True
                        Case "webtablelost"
                            webTableLostPackets = True


                    End Select
                Loop
            End Using

            ' Each flag still False adds one default element, and settings already present
            ' contribute nothing. On a file that already has them all, the string stays empty.
            tmpString = ""
            If deviationMode = False Then
                tmpString = tmpString & "<deviationmode>false</deviationmode>" & tmpCL
            End If
            If minimizeToTray = False Then
                tmpString = tmpString & "<minimizetotray>false</minimizetotray>" & tmpCL
            End If
            If balloonAlerts = False Then
                tmpString = tmpString & "<balloonalerts>false</balloonalerts>" & tmpCL
            End If


            If webGraphHeight = False Then
                tmpString = tmpString & "<webmonitorgraphheight>100</webmonitorgraphheight>" & tmpCL

            End If

            If webGraph = False Then
                tmpString = tmpString & "<webmonitorgraph>false</webmonitorgraph>" & tmpCL
            End If

            If defaultGraph = False Then
                ' The default graph names the Primary Heartbeat client, which is the first client
                ' added for files with no marker.
                tmpString = tmpString & "<defaultgraph>Primary Heartbeat</defaultgraph>" & tmpCL
            End If

            If startMinimized = False Then
                tmpString = tmpString & "<startminimized>false</startminimized>" & tmpCL
            End If

            If startWithWindows = False Then
                tmpString = tmpString & "<startwithwindows>false</startwithwindows>" & tmpCL
            End If

            If startAsService = False Then
                tmpString = tmpString & "<startasservice>false</startasservice>" & tmpCL
            End If

            If webMonitorUploadMethod = False Then
                tmpString = tmpString & "<webmonitoruploadmethod>file</webmonitoruploadmethod>" & tmpCL
            End If

            If ftpServer = False Then
                ' The FTP settings get placeholder values. The user name and password go through
                ' Encrypt, like the email password in the 3.2.0 step.
                tmpString = tmpString & "<webmonitorftpserver>ftp.myftp.com</webmonitorftpserver>" & tmpCL
            End If
            If ftpPort = False Then
                tmpString = tmpString & "<webmonitorftpport>21</webmonitorftpport>" & tmpCL
            End If
            If ftpUser = False Then
                tmpString = tmpString & "<webmonitorftpusername>" & Encrypt("myusername") & "</webmonitorftpusername>" & tmpCL
            End If
            If ftpPass = False Then
                tmpString = tmpString & "<webmonitorftppassword>" & Encrypt("mypassword") & "</webmonitorftppassword>" & tmpCL
            End If
            If ftpPath = False Then
                tmpString = tmpString & "<webmonitorftpfilepath>myftpdirectory/ping.htm</webmonitorftpfilepath>" & tmpCL
            End If

            If graphType = False Then
                tmpString = tmpString & "<graphtype>Bar</graphtype>" & tmpCL
            End If

            If graphLineThickness = False Then
                tmpString = tmpString & "<graphlinethickness>1</graphlinethickness>" & tmpCL
            End If

            ' graphline, graphmachineaverageline and graphdeviationaverageline are added as color
            ' entries, because the scan detects them by colorname.
            If graphMachineLine = False Then
                tmpString = tmpString & ("<color>") & tmpCL
                tmpString = tmpString & ("<colorname>graphline</colorname>") & tmpCL
                tmpString = tmpString & ("<colorred>255</colorred>") & tmpCL
                tmpString = tmpString & ("<colorgreen>255</colorgreen>") & tmpCL
                tmpString = tmpString & ("<colorblue>0</colorblue>") & tmpCL
                tmpString = tmpString & ("</color>") & tmpCL
            End If

            If graphLatencyLimits = False Then
                tmpString = tmpString & "<graphlatencylimits>true</graphlatencylimits>" & tmpCL
            End If

            If graphMachineAverage = False Then
                tmpString = tmpString & "<graphmachineaverage>false</graphmachineaverage>" & tmpCL
            End If

            If graphMachineMovingAverage = False Then
                tmpString = tmpString & "<graphmachinemovingaverage>true</graphmachinemovingaverage>" & tmpCL
            End If


            If graphDeviationAverage = False Then
                tmpString = tmpString & "<graphdeviationaverage>false</graphdeviationaverage>" & tmpCL
            End If

            If graphDeviationMovingAverage = False Then
                tmpString = tmpString & "<graphdeviationmovingaverage>false</graphdeviationmovingaverage>" & tmpCL
            End If

            If graphMachineAvgLine = False Then
                tmpString = tmpString & ("<color>") & tmpCL
                tmpString = tmpString & ("<colorname>graphmachineaverageline</colorname>") & tmpCL
                tmpString = tmpString & ("<colorred>255</colorred>") & tmpCL
                tmpString = tmpString & ("<colorgreen>255</colorgreen>") & tmpCL
                tmpString = tmpString & ("<colorblue>255</colorblue>") & tmpCL
                tmpString = tmpString & ("</color>") & tmpCL
            End If

            If graphDeviationAvgLine = False Then
                tmpString = tmpString & ("<color>") & tmpCL
                tmpString = tmpString & ("<colorname>graphdeviationaverageline</colorname>") & tmpCL
                tmpString = tmpString & ("<colorred>255</colorred>") & tmpCL
                tmpString = tmpString & ("<colorgreen>0</colorgreen>") & tmpCL
                tmpString = tmpString & ("<colorblue>255</colorblue>") & tmpCL
                tmpString = tmpString & ("</color>") & tmpCL
            End If

            If tableAddress = False Then
                tmpString = tmpString & "<tableaddress>true</tableaddress>" & tmpCL
            End If

            If tableIPAddress = False Then
                tmpString = tmpString & "<tableip>true</tableip>" & tmpCL
            End If

            'web table
            '>webmonitoruploadtable<
            If webTableAddress = False Then
                ' Each missing webtable setting, like the two table settings before it, is added
                ' with the value true.
                tmpString = tmpString & "<webtableaddress>true</webtableaddress>" & tmpCL
            End If

            If webTableIPAddress = False Then
                tmpString = tmpString & "<webtableip>true</webtableip>" & tmpCL
            End If

            If webTableAvgPing = False Then
                tmpString = tmpString & "<webtableavg>true</webtableavg>" & tmpCL
            End If

            If webTableMinPing = False Then
                tmpString = tmpString & "<webtablemin>true</webtablemin>" & tmpCL
            End If

            If webTableMaxPing = False Then
                tmpString = tmpString & "<webtablemax>true</webtablemax>" & tmpCL
            End If

            If webTableSentPackets = False Then
                tmpString = tmpString & "<webtablesent>true</webtablesent>" & tmpCL
            End If

            If webTableReplyPackets = False Then
                tmpString = tmpString & "<webtablereply>true</webtablereply>" & tmpCL
            End If

            If webTableLostPackets = False Then
                tmpString = tmpString & "<webtablelost>true</webtablelost>" & tmpCL
            End If

            ' The document is reloaded from inputXMLFileName, which after the copy at the top is
            ' machinesXMLPath. The defaults are therefore appended to the file's current content
            ' and saved back to the same file.
            tmpXML.Load(inputXMLFileName)
            tmpXMLFragment = tmpXML.CreateDocumentFragment()
            tmpXMLFragment.InnerXml = tmpString
            ' create a node in the mentioned parent node "/clients" 
            tmpParentNode = tmpXML.DocumentElement
            ' New settings go at the end of /clients, after every existing element.
            tmpParentNode.AppendChild(tmpXMLFragment)
            tmpXML.Save(machinesXMLPath)

            ' autoupdate is not part of the flag scan; it goes through its own helper call after
            ' the save.
            CheckAndAppendXML(machinesXMLPath, "/clients", "/autoupdate", "<autoupdate>true</autoupdate>")

            'set XML version to current version number
            UpdateXMLNode("/clients/machinesversion", LLProductVersion)

        End If

    End Sub
#End Region


End Class
