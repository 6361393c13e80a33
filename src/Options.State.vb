' Holds per-instance fields for the Options form, builds its designer controls when constructed,
' and releases designer-created components when disposed.
Partial Public Class Options
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Dim LoadingData As Boolean = False
    Dim NewEmailAccountBool As Boolean = True
    Dim EmailNamePreviousValue As String = ""

    Dim mailbody As String = ""
    Dim mailsubject As String = ""

    ''' <summary>
    ''' Environment.NewLine, which is a carriage return plus line feed on Windows.
    ''' </summary>
    Dim cr As String = System.Environment.NewLine

    Dim WebMonitorFilePath As String = ""
    Dim WebMonitorFTPServer As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so base disposal still runs if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
