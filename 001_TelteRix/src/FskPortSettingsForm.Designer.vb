<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FskPortSettingsForm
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
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SelectPortLabel = New System.Windows.Forms.Label
        Me.FskPortComboBox = New System.Windows.Forms.ComboBox
        Me.FskLineLabel = New System.Windows.Forms.Label
        Me.FskLineComboBox = New System.Windows.Forms.ComboBox
        Me.PttLineLabel = New System.Windows.Forms.Label
        Me.PttLineComboBox = New System.Windows.Forms.ComboBox
        Me.InvertFskCheckBox = New System.Windows.Forms.CheckBox
        Me.InvertPttCheckBox = New System.Windows.Forms.CheckBox
        Me.SoftFskCheckBox = New System.Windows.Forms.CheckBox
        Me.FskAvFeedbackCheckBox = New System.Windows.Forms.CheckBox
        Me.TinyFskCheckBox = New System.Windows.Forms.CheckBox
        Me.TinyFskPolarityLabel = New System.Windows.Forms.Label
        Me.TinyFskPolarityComboBox = New System.Windows.Forms.ComboBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SelectPortLabel
        '
        Me.SelectPortLabel.AutoSize = True
        Me.SelectPortLabel.Location = New System.Drawing.Point(15, 13)
        Me.SelectPortLabel.Name = "lblFSKPort"
        Me.SelectPortLabel.Size = New System.Drawing.Size(88, 13)
        Me.SelectPortLabel.TabIndex = 0
        Me.SelectPortLabel.Text = "Select serial port:"
        '
        'FskPortComboBox
        '
        Me.FskPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FskPortComboBox.FormattingEnabled = True
        Me.FskPortComboBox.Location = New System.Drawing.Point(18, 34)
        Me.FskPortComboBox.Name = "cmbFSKPort"
        Me.FskPortComboBox.Size = New System.Drawing.Size(160, 21)
        Me.FskPortComboBox.TabIndex = 1
        '
        'FskLineLabel
        '
        Me.FskLineLabel.AutoSize = True
        Me.FskLineLabel.Location = New System.Drawing.Point(15, 64)
        Me.FskLineLabel.Name = "lblFSKLine"
        Me.FskLineLabel.Size = New System.Drawing.Size(50, 13)
        Me.FskLineLabel.TabIndex = 2
        Me.FskLineLabel.Text = "FSK line:"
        '
        'FskLineComboBox
        '
        Me.FskLineComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FskLineComboBox.FormattingEnabled = True
        Me.FskLineComboBox.Items.AddRange(New Object() {"TXD (break)", "RTS", "DTR"})
        Me.FskLineComboBox.Location = New System.Drawing.Point(18, 85)
        Me.FskLineComboBox.Name = "cmbFSKLine"
        Me.FskLineComboBox.Size = New System.Drawing.Size(160, 21)
        Me.FskLineComboBox.TabIndex = 3
        '
        'PttLineLabel
        '
        Me.PttLineLabel.AutoSize = True
        Me.PttLineLabel.Location = New System.Drawing.Point(15, 115)
        Me.PttLineLabel.Name = "lblPTTLine"
        Me.PttLineLabel.Size = New System.Drawing.Size(50, 13)
        Me.PttLineLabel.TabIndex = 4
        Me.PttLineLabel.Text = "PTT line:"
        '
        'PttLineComboBox
        '
        Me.PttLineComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PttLineComboBox.FormattingEnabled = True
        Me.PttLineComboBox.Items.AddRange(New Object() {"TXD (break)", "RTS", "DTR"})
        Me.PttLineComboBox.Location = New System.Drawing.Point(18, 136)
        Me.PttLineComboBox.Name = "cmbPTTLine"
        Me.PttLineComboBox.Size = New System.Drawing.Size(160, 21)
        Me.PttLineComboBox.TabIndex = 5
        '
        'InvertFskCheckBox
        '
        Me.InvertFskCheckBox.AutoSize = True
        Me.InvertFskCheckBox.Location = New System.Drawing.Point(200, 12)
        Me.InvertFskCheckBox.Name = "cbInvertFSK"
        Me.InvertFskCheckBox.Size = New System.Drawing.Size(76, 17)
        Me.InvertFskCheckBox.TabIndex = 6
        Me.InvertFskCheckBox.Text = "Invert FSK"
        Me.InvertFskCheckBox.UseVisualStyleBackColor = True
        '
        'InvertPttCheckBox
        '
        Me.InvertPttCheckBox.AutoSize = True
        Me.InvertPttCheckBox.Location = New System.Drawing.Point(200, 38)
        Me.InvertPttCheckBox.Name = "cbInvertPTT"
        Me.InvertPttCheckBox.Size = New System.Drawing.Size(76, 17)
        Me.InvertPttCheckBox.TabIndex = 7
        Me.InvertPttCheckBox.Text = "Invert PTT"
        Me.InvertPttCheckBox.UseVisualStyleBackColor = True
        '
        'SoftFskCheckBox
        '
        Me.SoftFskCheckBox.AutoSize = True
        Me.SoftFskCheckBox.Location = New System.Drawing.Point(200, 64)
        Me.SoftFskCheckBox.Name = "cbSoftFSK"
        Me.SoftFskCheckBox.Size = New System.Drawing.Size(69, 17)
        Me.SoftFskCheckBox.TabIndex = 8
        Me.SoftFskCheckBox.Text = "Soft FSK"
        Me.SoftFskCheckBox.UseVisualStyleBackColor = True
        '
        'FskAvFeedbackCheckBox
        '
        Me.FskAvFeedbackCheckBox.AutoSize = True
        Me.FskAvFeedbackCheckBox.Location = New System.Drawing.Point(200, 90)
        Me.FskAvFeedbackCheckBox.Name = "cbFSKAVFeedback"
        Me.FskAvFeedbackCheckBox.Size = New System.Drawing.Size(84, 17)
        Me.FskAvFeedbackCheckBox.TabIndex = 9
        Me.FskAvFeedbackCheckBox.Text = "AV feedback"
        Me.FskAvFeedbackCheckBox.UseVisualStyleBackColor = True
        '
        'TinyFskCheckBox
        '
        Me.TinyFskCheckBox.AutoSize = True
        Me.TinyFskCheckBox.Location = New System.Drawing.Point(200, 116)
        Me.TinyFskCheckBox.Name = "cbTinyFSK"
        Me.TinyFskCheckBox.Size = New System.Drawing.Size(64, 17)
        Me.TinyFskCheckBox.TabIndex = 10
        Me.TinyFskCheckBox.Text = "TinyFSK"
        Me.TinyFskCheckBox.UseVisualStyleBackColor = True
        '
        'TinyFskPolarityLabel
        '
        Me.TinyFskPolarityLabel.AutoSize = True
        Me.TinyFskPolarityLabel.Location = New System.Drawing.Point(197, 140)
        Me.TinyFskPolarityLabel.Name = "lblTinyFSKPolarity"
        Me.TinyFskPolarityLabel.Size = New System.Drawing.Size(94, 13)
        Me.TinyFskPolarityLabel.TabIndex = 11
        Me.TinyFskPolarityLabel.Text = "TinyFSK PTT level:"
        '
        'TinyFskPolarityComboBox
        '
        Me.TinyFskPolarityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TinyFskPolarityComboBox.FormattingEnabled = True
        Me.TinyFskPolarityComboBox.Items.AddRange(New Object() {"Low", "High"})
        Me.TinyFskPolarityComboBox.Location = New System.Drawing.Point(200, 158)
        Me.TinyFskPolarityComboBox.Name = "cmbTinyFSKPolarity"
        Me.TinyFskPolarityComboBox.Size = New System.Drawing.Size(90, 21)
        Me.TinyFskPolarityComboBox.TabIndex = 12
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(134, 195)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(215, 195)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FskPortSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(305, 232)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.TinyFskPolarityComboBox)
        Me.Controls.Add(Me.TinyFskPolarityLabel)
        Me.Controls.Add(Me.TinyFskCheckBox)
        Me.Controls.Add(Me.FskAvFeedbackCheckBox)
        Me.Controls.Add(Me.SoftFskCheckBox)
        Me.Controls.Add(Me.InvertPttCheckBox)
        Me.Controls.Add(Me.InvertFskCheckBox)
        Me.Controls.Add(Me.PttLineComboBox)
        Me.Controls.Add(Me.PttLineLabel)
        Me.Controls.Add(Me.FskLineComboBox)
        Me.Controls.Add(Me.FskLineLabel)
        Me.Controls.Add(Me.FskPortComboBox)
        Me.Controls.Add(Me.SelectPortLabel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFSKPortSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FSK Port Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelectPortLabel As System.Windows.Forms.Label
    Friend WithEvents FskPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FskLineLabel As System.Windows.Forms.Label
    Friend WithEvents FskLineComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PttLineLabel As System.Windows.Forms.Label
    Friend WithEvents PttLineComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents InvertFskCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents InvertPttCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SoftFskCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FskAvFeedbackCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TinyFskCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TinyFskPolarityLabel As System.Windows.Forms.Label
    Friend WithEvents TinyFskPolarityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
