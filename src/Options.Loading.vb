Imports System.ServiceProcess
Imports Microsoft.Win32

Partial Public Class Options
    Inherits System.Windows.Forms.Form

#Region " Form Loading & Unloading "

    ''' <summary>
    ''' Runs once each time the form loads: first the saved settings, then the templates, then the
    ''' template grid is bound.
    ''' </summary>
    Private Sub Options_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Call GetOptions()
        ' Templates load before the grid is bound, so the grid shows them as soon as the form
        ' opens.
        Call GetEmailTemplates()
        ' The grid keeps a reference to this table object. Rows added to it later still appear,
        ' but if Main.EmailTable is later replaced by a new table, this grid keeps showing the old
        ' one.
        Me.DGEmail.DataSource = Main.EmailTable  ' sets the datagrid email to the datatable items
        Me.DGEmail.DefaultCellStyle.Padding = New Padding(0, -3, 0, -3) 'Mono draws no text taller than its cell; .NET takes a negative padding as 0

    End Sub

    Private Sub Options_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Main.KeepOnScreen(Me)
    End Sub

#End Region

End Class
