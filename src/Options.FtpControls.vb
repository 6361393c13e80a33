Imports System.Net.Mail
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.DateTime
Imports System.Security.Cryptography
Imports Microsoft.Win32

Partial Public Class Options
    Inherits System.Windows.Forms.Form

#Region "Form Elements"
    ''' <summary>
    ''' Unlike the Friend fields around it, the FTP user name control is Private, so only code
    ''' inside Options can reach it.
    ''' </summary>
    Private WithEvents TextFTPUserName As System.Windows.Forms.TextBox
    Private WithEvents LabelFTPUserName As System.Windows.Forms.Label
    ''' <summary>
    ''' The password control is Private as well, so other classes in the assembly cannot read or set
    ''' it directly.
    ''' </summary>
    Private WithEvents TextFTPPassword As System.Windows.Forms.TextBox
    Private WithEvents LabelFTPPassword As System.Windows.Forms.Label
    ''' <summary>
    ''' The port control is also Private and kept as a TextBox, so any code reading it gets text
    ''' that still has to be parsed as a number.
    ''' </summary>
    Private WithEvents TextFTPPort As System.Windows.Forms.TextBox
    Private WithEvents LabelFTPPort As System.Windows.Forms.Label
#End Region
End Class
