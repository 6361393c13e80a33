<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Add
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.LabelName = New System.Windows.Forms.Label
        Me.LabelAddress = New System.Windows.Forms.Label
        Me.LabelDeviationExclude = New System.Windows.Forms.Label
        Me.TextName = New System.Windows.Forms.TextBox
        Me.TextAddress = New System.Windows.Forms.TextBox
        Me.CheckDeviationExclude = New System.Windows.Forms.CheckBox
        Me.DGAlerts = New System.Windows.Forms.DataGridView
        Me.LabelAlertType = New System.Windows.Forms.Label
        Me.ComboAlertType = New System.Windows.Forms.ComboBox
        Me.LabelAlertAction = New System.Windows.Forms.Label
        Me.ComboAlertAction = New System.Windows.Forms.ComboBox
        Me.LabelThreshold = New System.Windows.Forms.Label
        Me.TextThreshold = New System.Windows.Forms.TextBox
        Me.LabelResetThreshold = New System.Windows.Forms.Label
        Me.TextResetThreshold = New System.Windows.Forms.TextBox
        Me.LabelLimit = New System.Windows.Forms.Label
        Me.TextLimit = New System.Windows.Forms.TextBox
        Me.LabelEmailAccount = New System.Windows.Forms.Label
        Me.ComboEmailAccount = New System.Windows.Forms.ComboBox
        Me.ButtonAlertAdd = New System.Windows.Forms.Button
        Me.ButtonAlertChange = New System.Windows.Forms.Button
        Me.ButtonAlertRemove = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        CType(Me.DGAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.ForeColor = System.Drawing.Color.Yellow
        Me.LabelName.Location = New System.Drawing.Point(8, 8)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Text = "Name:"
        '
        'LabelAddress
        '
        Me.LabelAddress.AutoSize = True
        Me.LabelAddress.ForeColor = System.Drawing.Color.Yellow
        Me.LabelAddress.Location = New System.Drawing.Point(8, 28)
        Me.LabelAddress.Name = "LabelAddress"
        Me.LabelAddress.Text = "Address:"
        '
        'LabelDeviationExclude
        '
        Me.LabelDeviationExclude.AutoSize = True
        Me.LabelDeviationExclude.ForeColor = System.Drawing.Color.Yellow
        Me.LabelDeviationExclude.Location = New System.Drawing.Point(8, 48)
        Me.LabelDeviationExclude.Name = "LabelDeviationExclude"
        Me.LabelDeviationExclude.Text = "Exclude from deviation:"
        '
        'LabelAlertType
        '
        Me.LabelAlertType.AutoSize = True
        Me.LabelAlertType.ForeColor = System.Drawing.Color.Yellow
        Me.LabelAlertType.Location = New System.Drawing.Point(8, 193)
        Me.LabelAlertType.Name = "LabelAlertType"
        Me.LabelAlertType.Text = "Alert Type:"
        '
        'LabelAlertAction
        '
        Me.LabelAlertAction.AutoSize = True
        Me.LabelAlertAction.ForeColor = System.Drawing.Color.Yellow
        Me.LabelAlertAction.Location = New System.Drawing.Point(232, 193)
        Me.LabelAlertAction.Name = "LabelAlertAction"
        Me.LabelAlertAction.Text = "Action:"
        '
        'LabelThreshold
        '
        Me.LabelThreshold.AutoSize = True
        Me.LabelThreshold.ForeColor = System.Drawing.Color.Yellow
        Me.LabelThreshold.Location = New System.Drawing.Point(8, 218)
        Me.LabelThreshold.Name = "LabelThreshold"
        Me.LabelThreshold.Text = "Threshold:"
        '
        'LabelResetThreshold
        '
        Me.LabelResetThreshold.AutoSize = True
        Me.LabelResetThreshold.ForeColor = System.Drawing.Color.Yellow
        Me.LabelResetThreshold.Location = New System.Drawing.Point(232, 218)
        Me.LabelResetThreshold.Name = "LabelResetThreshold"
        Me.LabelResetThreshold.Text = "Reset Threshold:"
        '
        'LabelLimit
        '
        Me.LabelLimit.AutoSize = True
        Me.LabelLimit.ForeColor = System.Drawing.Color.Yellow
        Me.LabelLimit.Location = New System.Drawing.Point(8, 243)
        Me.LabelLimit.Name = "LabelLimit"
        Me.LabelLimit.Text = "Limit (sec):"
        '
        'LabelEmailAccount
        '
        Me.LabelEmailAccount.AutoSize = True
        Me.LabelEmailAccount.ForeColor = System.Drawing.Color.Yellow
        Me.LabelEmailAccount.Location = New System.Drawing.Point(232, 243)
        Me.LabelEmailAccount.Name = "LabelEmailAccount"
        Me.LabelEmailAccount.Text = "Email Account:"
        '
        'TextName
        '
        Me.TextName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextName.ForeColor = System.Drawing.Color.White
        Me.TextName.Location = New System.Drawing.Point(140, 5)
        Me.TextName.Name = "TextName"
        Me.TextName.Size = New System.Drawing.Size(280, 13)
        Me.TextName.TabIndex = 1
        '
        'TextAddress
        '
        Me.TextAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextAddress.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextAddress.ForeColor = System.Drawing.Color.White
        Me.TextAddress.Location = New System.Drawing.Point(140, 25)
        Me.TextAddress.Name = "TextAddress"
        Me.TextAddress.Size = New System.Drawing.Size(280, 13)
        Me.TextAddress.TabIndex = 2
        '
        'TextThreshold
        '
        Me.TextThreshold.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextThreshold.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextThreshold.ForeColor = System.Drawing.Color.White
        Me.TextThreshold.Location = New System.Drawing.Point(110, 218)
        Me.TextThreshold.Name = "TextThreshold"
        Me.TextThreshold.Size = New System.Drawing.Size(100, 13)
        Me.TextThreshold.TabIndex = 3
        '
        'TextResetThreshold
        '
        Me.TextResetThreshold.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextResetThreshold.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextResetThreshold.ForeColor = System.Drawing.Color.White
        Me.TextResetThreshold.Location = New System.Drawing.Point(330, 218)
        Me.TextResetThreshold.Name = "TextResetThreshold"
        Me.TextResetThreshold.Size = New System.Drawing.Size(90, 13)
        Me.TextResetThreshold.TabIndex = 4
        '
        'TextLimit
        '
        Me.TextLimit.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextLimit.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextLimit.ForeColor = System.Drawing.Color.White
        Me.TextLimit.Location = New System.Drawing.Point(110, 243)
        Me.TextLimit.Name = "TextLimit"
        Me.TextLimit.Size = New System.Drawing.Size(100, 13)
        Me.TextLimit.TabIndex = 5
        '
        'CheckDeviationExclude
        '
        Me.CheckDeviationExclude.AutoSize = True
        Me.CheckDeviationExclude.Location = New System.Drawing.Point(140, 48)
        Me.CheckDeviationExclude.Name = "CheckDeviationExclude"
        Me.CheckDeviationExclude.Size = New System.Drawing.Size(15, 14)
        Me.CheckDeviationExclude.TabIndex = 6
        Me.CheckDeviationExclude.UseVisualStyleBackColor = True
        '
        'DGAlerts
        '
        Me.DGAlerts.AllowUserToAddRows = False
        Me.DGAlerts.AllowUserToDeleteRows = False
        Me.DGAlerts.AllowUserToResizeRows = False
        Me.DGAlerts.BackgroundColor = System.Drawing.Color.DimGray
        Me.DGAlerts.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.DGAlerts.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGAlerts.GridColor = System.Drawing.Color.Gray
        Me.DGAlerts.Location = New System.Drawing.Point(0, 68)
        Me.DGAlerts.MultiSelect = False
        Me.DGAlerts.Name = "DGAlerts"
        Me.DGAlerts.ReadOnly = True
        Me.DGAlerts.RowHeadersVisible = False
        Me.DGAlerts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGAlerts.Size = New System.Drawing.Size(430, 115)
        Me.DGAlerts.TabIndex = 7
        '
        'ComboAlertType
        '
        Me.ComboAlertType.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ComboAlertType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAlertType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboAlertType.ForeColor = System.Drawing.Color.White
        Me.ComboAlertType.FormattingEnabled = True
        Me.ComboAlertType.Items.AddRange(New Object() {"offline", "latency", "packetloss"})
        Me.ComboAlertType.Location = New System.Drawing.Point(110, 190)
        Me.ComboAlertType.Name = "ComboAlertType"
        Me.ComboAlertType.Size = New System.Drawing.Size(100, 21)
        Me.ComboAlertType.TabIndex = 8
        '
        'ComboAlertAction
        '
        Me.ComboAlertAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ComboAlertAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAlertAction.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboAlertAction.ForeColor = System.Drawing.Color.White
        Me.ComboAlertAction.FormattingEnabled = True
        Me.ComboAlertAction.Items.AddRange(New Object() {"visual", "sound", "log", "email"})
        Me.ComboAlertAction.Location = New System.Drawing.Point(330, 190)
        Me.ComboAlertAction.Name = "ComboAlertAction"
        Me.ComboAlertAction.Size = New System.Drawing.Size(90, 21)
        Me.ComboAlertAction.TabIndex = 9
        '
        'ComboEmailAccount
        '
        Me.ComboEmailAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ComboEmailAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmailAccount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboEmailAccount.ForeColor = System.Drawing.Color.White
        Me.ComboEmailAccount.FormattingEnabled = True
        Me.ComboEmailAccount.Location = New System.Drawing.Point(330, 240)
        Me.ComboEmailAccount.Name = "ComboEmailAccount"
        Me.ComboEmailAccount.Size = New System.Drawing.Size(90, 21)
        Me.ComboEmailAccount.TabIndex = 10
        '
        'ButtonAlertAdd
        '
        Me.ButtonAlertAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonAlertAdd.ForeColor = System.Drawing.Color.Black
        Me.ButtonAlertAdd.Location = New System.Drawing.Point(8, 268)
        Me.ButtonAlertAdd.Name = "ButtonAlertAdd"
        Me.ButtonAlertAdd.Size = New System.Drawing.Size(134, 21)
        Me.ButtonAlertAdd.TabIndex = 11
        Me.ButtonAlertAdd.Text = "Add Alert"
        Me.ButtonAlertAdd.UseVisualStyleBackColor = False
        '
        'ButtonAlertChange
        '
        Me.ButtonAlertChange.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonAlertChange.ForeColor = System.Drawing.Color.Black
        Me.ButtonAlertChange.Location = New System.Drawing.Point(148, 268)
        Me.ButtonAlertChange.Name = "ButtonAlertChange"
        Me.ButtonAlertChange.Size = New System.Drawing.Size(134, 21)
        Me.ButtonAlertChange.TabIndex = 12
        Me.ButtonAlertChange.Text = "Change Alert"
        Me.ButtonAlertChange.UseVisualStyleBackColor = False
        '
        'ButtonAlertRemove
        '
        Me.ButtonAlertRemove.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonAlertRemove.ForeColor = System.Drawing.Color.Black
        Me.ButtonAlertRemove.Location = New System.Drawing.Point(288, 268)
        Me.ButtonAlertRemove.Name = "ButtonAlertRemove"
        Me.ButtonAlertRemove.Size = New System.Drawing.Size(134, 21)
        Me.ButtonAlertRemove.TabIndex = 13
        Me.ButtonAlertRemove.Text = "Remove Alert"
        Me.ButtonAlertRemove.UseVisualStyleBackColor = False
        '
        'ButtonSave
        '
        Me.ButtonSave.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonSave.ForeColor = System.Drawing.Color.Black
        Me.ButtonSave.Location = New System.Drawing.Point(70, 300)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(140, 21)
        Me.ButtonSave.TabIndex = 14
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonCancel.ForeColor = System.Drawing.Color.Black
        Me.ButtonCancel.Location = New System.Drawing.Point(220, 300)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(140, 21)
        Me.ButtonCancel.TabIndex = 15
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(430, 326)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonAlertRemove)
        Me.Controls.Add(Me.ButtonAlertChange)
        Me.Controls.Add(Me.ButtonAlertAdd)
        Me.Controls.Add(Me.ComboEmailAccount)
        Me.Controls.Add(Me.LabelEmailAccount)
        Me.Controls.Add(Me.TextLimit)
        Me.Controls.Add(Me.LabelLimit)
        Me.Controls.Add(Me.TextResetThreshold)
        Me.Controls.Add(Me.LabelResetThreshold)
        Me.Controls.Add(Me.TextThreshold)
        Me.Controls.Add(Me.LabelThreshold)
        Me.Controls.Add(Me.ComboAlertAction)
        Me.Controls.Add(Me.LabelAlertAction)
        Me.Controls.Add(Me.ComboAlertType)
        Me.Controls.Add(Me.LabelAlertType)
        Me.Controls.Add(Me.DGAlerts)
        Me.Controls.Add(Me.CheckDeviationExclude)
        Me.Controls.Add(Me.TextAddress)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.LabelDeviationExclude)
        Me.Controls.Add(Me.LabelAddress)
        Me.Controls.Add(Me.LabelName)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Add"
        Me.Text = "Add Machine"
        CType(Me.DGAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents LabelAddress As System.Windows.Forms.Label
    Friend WithEvents LabelDeviationExclude As System.Windows.Forms.Label
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents TextAddress As System.Windows.Forms.TextBox
    Friend WithEvents CheckDeviationExclude As System.Windows.Forms.CheckBox
    Friend WithEvents DGAlerts As System.Windows.Forms.DataGridView
    Friend WithEvents LabelAlertType As System.Windows.Forms.Label
    Friend WithEvents ComboAlertType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAlertAction As System.Windows.Forms.Label
    Friend WithEvents ComboAlertAction As System.Windows.Forms.ComboBox
    Friend WithEvents LabelThreshold As System.Windows.Forms.Label
    Friend WithEvents TextThreshold As System.Windows.Forms.TextBox
    Friend WithEvents LabelResetThreshold As System.Windows.Forms.Label
    Friend WithEvents TextResetThreshold As System.Windows.Forms.TextBox
    Friend WithEvents LabelLimit As System.Windows.Forms.Label
    Friend WithEvents TextLimit As System.Windows.Forms.TextBox
    Friend WithEvents LabelEmailAccount As System.Windows.Forms.Label
    Friend WithEvents ComboEmailAccount As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonAlertAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonAlertChange As System.Windows.Forms.Button
    Friend WithEvents ButtonAlertRemove As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
