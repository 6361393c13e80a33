Imports System.Text
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Data.OleDb

Partial Public Class Main
    Inherits System.Windows.Forms.Form


#Region "XML Functions"

    ''' <summary>
    ''' Loads the machines XML file, sets the text of the first node matching the XPath in NodePath,
    ''' and returns True if one matched, else False.
    ''' </summary>
    Public Function UpdateXMLNode(ByVal NodePath As String, ByVal InnerTextString As String)

        Dim oXMLDocument As New Xml.XmlDocument

        oXMLDocument.Load(machinesXMLPath)

        Dim oXMLNode As Xml.XmlNode

        oXMLNode = oXMLDocument.SelectSingleNode(NodePath)

        If Not oXMLNode Is Nothing Then

            oXMLNode.InnerText = InnerTextString

            oXMLDocument.Save(machinesXMLPath)

            Return True

        Else

            ' The file is saved even when no node matched, so it is rewritten unchanged.
            oXMLDocument.Save(machinesXMLPath)

            Return False

        End If

    End Function

#End Region

#Region "String To Binary Conversion"

    ''' <summary>
    ''' Writes each ASCII byte of the string as eight binary digits. Example: "A" is byte 65, giving
    ''' "01000001".
    ''' </summary>
    Public Function ConvertToBinary(ByVal str As String) As String

        Dim sBuilder As New StringBuilder()

        Dim chars As Byte() = System.Text.Encoding.ASCII.GetBytes(str)

        For Each _byte As Byte In chars
            sBuilder.Append(Convert.ToString(_byte, 2).PadLeft(8, "0"c))
        Next

        Return sBuilder.ToString()

    End Function

    Public Function ConvertToAscii(ByVal str As String) As String

        ' Every character other than 0 and 1 is dropped first, so spaces between groups are
        ' allowed. Example: "01000001 01000010" becomes 16 digits, so the array bound is 1 and two
        ' bytes give "AB".
        Dim input As String = Regex.Replace(str, "[^01]", "")

        '#################################################################
        'You have to have to preallocate the array
        '(unless you want to use ArrayList instead)
        '#################################################################

        Dim bytes(CInt(input.Length / 8 - 1)) As Byte

        For i As Integer = 0 To bytes.Length - 1 Step 1

            '#################################################################
            'Convert bytes and then assign them to the array of bytes
            '#################################################################
            bytes(i) = Convert.ToByte(input.Substring(i * 8, 8), 2)

        Next


        ' An empty input gives an array bound of -1, so an empty string is returned.
        Return Encoding.ASCII.GetString(bytes)

    End Function

#End Region

#Region "Encrypt Decrypt String"
    ''' <summary>
    ''' Turns the text into ASCII bytes and returns them as Base64. Decrypt turns that back into the
    ''' text.
    ''' </summary>
    Public Function Encrypt(ByVal PlainText As String)


        Dim TextToBytes As New System.Text.ASCIIEncoding

        Dim TextByteValues() As Byte = TextToBytes.GetBytes(PlainText)

        Return Convert.ToBase64String(TextByteValues, 0, TextByteValues.Length)

    End Function

    Public Function Decrypt(ByVal CypherText As String)


        Dim myutf As New System.Text.UTF8Encoding

        ' Decodes the Base64 text and reads the bytes as UTF-8, which reads the ASCII bytes
        ' written by Encrypt unchanged.
        Return myutf.GetString(Convert.FromBase64String(CypherText))

    End Function
#End Region

End Class
