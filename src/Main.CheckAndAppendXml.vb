' Looks up, reads, adds or deletes one element in an XML file on disk, and turns "%20" in text
' into line breaks. CheckAndAppendXML picks its action from two facts: whether the element exists
' and whether the fragment is empty.
Imports System.Xml

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "XML Functions"
    Public Function CheckAndAppendXML(ByVal XMLFileName As String, ByVal NodePath As String, ByVal NodeToCheck As String, ByVal FragmentString As String)
        Dim xdoc As New XmlDocument()
        Dim xNode As XmlNode
        Dim appendixNode As XmlDocumentFragment
        ' Stops the loader from fetching external DTDs or entities named in the file.
        xdoc.XmlResolver = Nothing
        xdoc.Load(XMLFileName)
        ' The element is found at the XPath made by joining the two strings.
        xNode = xdoc.SelectSingleNode(NodePath & NodeToCheck)
        If Not xNode Is Nothing Then
            If FragmentString = "" Then
                xNode.ParentNode.RemoveChild(xNode)
                xdoc.Save(XMLFileName)
                Return "deleted"
            Else
                Return xNode.InnerText
            End If
        Else
            If FragmentString = "" Then
                Return "nonode"
            Else
                ' The fragment's XML becomes the new children of the NodePath element.
                appendixNode = xdoc.CreateDocumentFragment
                appendixNode.InnerXml = FragmentString
                xNode = xdoc.SelectSingleNode(NodePath)
                xNode.AppendChild(appendixNode)
                xdoc.Save(XMLFileName)
                Return "created"
            End If
        End If
    End Function

    Private Function ParseStringIn(ByVal inputStr As String)
        Dim outputStr As String = ""
        Dim skipLoop As Boolean = False
        For chrNumber = 0 To inputStr.Length - 1
            skipLoop = False
            ' Only tests for "%20" while three characters remain. In "a%20b" the match at index 1
            ' emits a newline and skips to index 4, giving "a", newline, "b".
            If (inputStr.Length - 3) >= chrNumber Then
                If inputStr.Substring(chrNumber, 3) = "%20" Then
                    outputStr &= System.Environment.NewLine
                    skipLoop = True
                    chrNumber = chrNumber + 2
                End If
            End If
            If skipLoop = False Then
                outputStr &= inputStr.Substring(chrNumber, 1)
            End If
        Next
        Return outputStr
    End Function

#End Region

End Class
