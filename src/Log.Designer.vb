<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Log
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.LogFilters = New System.Windows.Forms.Button()
        Me.LogClose = New System.Windows.Forms.Button()
        Me.LogClear = New System.Windows.Forms.Button()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.LogExportDialog = New System.Windows.Forms.SaveFileDialog()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.BackgroundColor = System.Drawing.Color.Black
        Me.DG.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DG.ColumnHeadersHeight = 20
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG.DefaultCellStyle = DataGridViewCellStyle3
        Me.DG.GridColor = System.Drawing.Color.Gray
        Me.DG.Location = New System.Drawing.Point(2, 2)
        Me.DG.MultiSelect = False
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.RowHeadersVisible = False
        Me.DG.Size = New System.Drawing.Size(645, 128)
        Me.DG.TabIndex = 23
        Me.DG.TabStop = False
        '
        'LogFilters
        '
        Me.LogFilters.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogFilters.Location = New System.Drawing.Point(299, 349)
        Me.LogFilters.Name = "LogFilters"
        Me.LogFilters.Size = New System.Drawing.Size(150, 21)
        Me.LogFilters.TabIndex = 59
        Me.LogFilters.Text = "Edit Log Filters"
        Me.LogFilters.UseVisualStyleBackColor = False
        '
        'LogClose
        '
        Me.LogClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogClose.Location = New System.Drawing.Point(448, 349)
        Me.LogClose.Name = "LogClose"
        Me.LogClose.Size = New System.Drawing.Size(150, 21)
        Me.LogClose.TabIndex = 60
        Me.LogClose.Text = "Close"
        Me.LogClose.UseVisualStyleBackColor = False
        '
        'LogClear
        '
        Me.LogClear.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LogClear.Location = New System.Drawing.Point(1, 349)
        Me.LogClear.Name = "LogClear"
        Me.LogClear.Size = New System.Drawing.Size(150, 21)
        Me.LogClear.TabIndex = 61
        Me.LogClear.Text = "Clear Log"
        Me.LogClear.UseVisualStyleBackColor = False
        '
        'ButtonExport
        '
        Me.ButtonExport.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonExport.Location = New System.Drawing.Point(150, 349)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(150, 21)
        Me.ButtonExport.TabIndex = 62
        Me.ButtonExport.Text = "Export Log"
        Me.ButtonExport.UseVisualStyleBackColor = False
        '
        'Log
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(612, 371)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.LogClear)
        Me.Controls.Add(Me.LogClose)
        Me.Controls.Add(Me.LogFilters)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Log"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alert Log"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents LogFilters As System.Windows.Forms.Button
    Friend WithEvents LogClose As System.Windows.Forms.Button
    Friend WithEvents LogClear As System.Windows.Forms.Button
    Friend WithEvents ButtonExport As System.Windows.Forms.Button
    Friend WithEvents LogExportDialog As System.Windows.Forms.SaveFileDialog
End Class
