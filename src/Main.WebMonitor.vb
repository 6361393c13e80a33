Imports System.IO
Imports System.Net
Imports System.Xml

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Gradient Color"
    ''' <summary>
    ''' Blends two colours for an alert of rank Rank among Count alerts: rank 1 gives FirstColor,
    ''' rank Count gives LastColor, and the ranks between step evenly in red, green and blue. A
    ''' count of 1 gives FirstColor.
    ''' </summary>
    Public Function GetGradientColor(ByVal FirstColor As Color, ByVal LastColor As Color, ByVal Count As Integer, ByVal Rank As Integer) As Color
        If Count <= 1 Then Return FirstColor
        Dim Fraction As Double = (Rank - 1) / (Count - 1)
        Return Color.FromArgb(CInt(FirstColor.R + (CInt(LastColor.R) - FirstColor.R) * Fraction), _
                              CInt(FirstColor.G + (CInt(LastColor.G) - FirstColor.G) * Fraction), _
                              CInt(FirstColor.B + (CInt(LastColor.B) - FirstColor.B) * Fraction))
    End Function
#End Region

#Region "Web Monitor Export"
    ''' <summary>
    ''' The exporter thread's body. Writes WebMonitorOutputStr to the local copy of the page, then
    ''' sends the page, and the web graph when it is on, to the file path or the FTP server that the
    ''' settings name. The image goes beside the page under WebMonitorFileName, the name the page's
    ''' img tag gives. A failure only reaches OutputErr.
    ''' </summary>
    Public Sub WriteWebMonitor()
        Dim UploadMethod As String = ""
        Dim FilePath As String = ""
        Dim FTPServer As String = ""
        Dim FTPPort As String = ""
        Dim FTPFilePath As String = ""
        Dim FTPUserName As String = ""
        Dim FTPPassword As String = ""
        Dim GraphImage As Bitmap = WebMonitorBMP
        Dim GraphBytes As Byte() = Nothing

        Try
            Using reader As XmlReader = XmlReader.Create(machinesXMLPath)
                Do While reader.Read()
                    Select Case reader.Name
                        Case "webmonitoruploadmethod"
                            UploadMethod = reader.ReadString()
                        Case "webmonitorfilepath"
                            FilePath = reader.ReadString()
                        Case "webmonitorftpserver"
                            FTPServer = reader.ReadString()
                        Case "webmonitorftpport"
                            FTPPort = reader.ReadString()
                        Case "webmonitorftpfilepath"
                            FTPFilePath = reader.ReadString()
                        Case "webmonitorftpusername"
                            FTPUserName = Decrypt(reader.ReadString())
                        Case "webmonitorftppassword"
                            FTPPassword = Decrypt(reader.ReadString())
                    End Select
                Loop
            End Using

            File.WriteAllText(WebMonitorInternalFilePath, WebMonitorOutputStr)

            If WebMonitorGraph = True And GraphImage IsNot Nothing Then
                Using GraphStream As New MemoryStream
                    GraphImage.Save(GraphStream, Imaging.ImageFormat.Png)
                    GraphBytes = GraphStream.ToArray()
                End Using
            End If

            If UploadMethod = "file" Then
                File.Copy(WebMonitorInternalFilePath, FilePath, True)
                If GraphBytes IsNot Nothing Then
                    File.WriteAllBytes(GetFolderFromPath(FilePath) & WebMonitorFileName, GraphBytes)
                End If
            ElseIf UploadMethod = "ftp" Then
                Dim FTPRoot As String = "ftp://" & FTPServer & ":" & FTPPort & "/"
                FTPUpload(FTPRoot & FTPFilePath, File.ReadAllBytes(WebMonitorInternalFilePath), FTPUserName, FTPPassword)
                If GraphBytes IsNot Nothing Then
                    FTPUpload(FTPRoot & GetFolderFromPath(FTPFilePath) & WebMonitorFileName, GraphBytes, FTPUserName, FTPPassword)
                End If
            End If
        Catch ex As Exception
            OutputErr("WriteWebMonitor Error: " & ex.Message)
        End Try
    End Sub

    Private Sub FTPUpload(ByVal URI As String, ByVal Content As Byte(), ByVal UserName As String, ByVal Password As String)
        Dim Request As FtpWebRequest = CType(WebRequest.Create(URI), FtpWebRequest)
        Request.Method = WebRequestMethods.Ftp.UploadFile
        Request.Credentials = New NetworkCredential(UserName, Password)
        Request.UseBinary = True
        Using RequestStream As Stream = Request.GetRequestStream()
            RequestStream.Write(Content, 0, Content.Length)
        End Using
        Request.GetResponse().Close()
    End Sub

    ''' <summary>
    ''' The folder part of a file path or FTP path, with its last separator, e.g. "web/" from
    ''' "web/status.htm"; "" when the path names no folder.
    ''' </summary>
    Private Function GetFolderFromPath(ByVal PagePath As String) As String
        Return PagePath.Substring(0, PagePath.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    ''' <summary>
    ''' The web graph's file name, made from the page's file path: C:\web\status.htm gives
    ''' status.png.
    ''' </summary>
    Public Function GetGraphFileNameFromFilePath(ByVal PagePath As String) As String
        Return Path.ChangeExtension(PagePath.Substring(GetFolderFromPath(PagePath).Length), ".png")
    End Function

    ''' <summary>
    ''' The web graph's file name, made from the page's FTP path: web/status.htm gives status.png.
    ''' </summary>
    Public Function GetGraphFileNameFromURI(ByVal PagePath As String) As String
        Return GetGraphFileNameFromFilePath(PagePath)
    End Function
#End Region

End Class
