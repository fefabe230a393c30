<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SerialPortSetupForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SerialPortSetupForm))
        Me.SerialPortComboBox = New System.Windows.Forms.ComboBox
        Me.SelectPortLabel = New System.Windows.Forms.Label
        Me.RtsAsPttCheckBox = New System.Windows.Forms.CheckBox
        Me.DtrAsPttCheckBox = New System.Windows.Forms.CheckBox
        Me.TxdAsPttCheckBox = New System.Windows.Forms.CheckBox
        Me.SaveButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.FskForRttyCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'SerialPortComboBox
        '
        Me.SerialPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SerialPortComboBox.FormattingEnabled = True
        Me.SerialPortComboBox.Location = New System.Drawing.Point(18, 34)
        Me.SerialPortComboBox.Name = "cmbSerialPort"
        Me.SerialPortComboBox.Size = New System.Drawing.Size(121, 21)
        Me.SerialPortComboBox.TabIndex = 1
        '
        'SelectPortLabel
        '
        Me.SelectPortLabel.AutoSize = True
        Me.SelectPortLabel.Location = New System.Drawing.Point(15, 13)
        Me.SelectPortLabel.Name = "lblChooseSerialPort"
        Me.SelectPortLabel.Size = New System.Drawing.Size(88, 13)
        Me.SelectPortLabel.TabIndex = 1
        Me.SelectPortLabel.Text = "Select serial port:"
        '
        'RtsAsPttCheckBox
        '
        Me.RtsAsPttCheckBox.AutoSize = True
        Me.RtsAsPttCheckBox.Location = New System.Drawing.Point(168, 12)
        Me.RtsAsPttCheckBox.Name = "cbRTSAsPTT"
        Me.RtsAsPttCheckBox.Size = New System.Drawing.Size(109, 17)
        Me.RtsAsPttCheckBox.TabIndex = 2
        Me.RtsAsPttCheckBox.Text = "Use RTS for PTT"
        Me.RtsAsPttCheckBox.UseVisualStyleBackColor = True
        '
        'DtrAsPttCheckBox
        '
        Me.DtrAsPttCheckBox.AutoSize = True
        Me.DtrAsPttCheckBox.Location = New System.Drawing.Point(168, 38)
        Me.DtrAsPttCheckBox.Name = "cbDTRAsPTT"
        Me.DtrAsPttCheckBox.Size = New System.Drawing.Size(110, 17)
        Me.DtrAsPttCheckBox.TabIndex = 3
        Me.DtrAsPttCheckBox.Text = "Use DTR for PTT"
        Me.DtrAsPttCheckBox.UseVisualStyleBackColor = True
        '
        'TxdAsPttCheckBox
        '
        Me.TxdAsPttCheckBox.AutoSize = True
        Me.TxdAsPttCheckBox.Location = New System.Drawing.Point(168, 61)
        Me.TxdAsPttCheckBox.Name = "cbTXDAsPTT"
        Me.TxdAsPttCheckBox.Size = New System.Drawing.Size(108, 17)
        Me.TxdAsPttCheckBox.TabIndex = 4
        Me.TxdAsPttCheckBox.Text = "Use TXD as PTT"
        Me.TxdAsPttCheckBox.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(120, 93)
        Me.SaveButton.Name = "btnSaveSerialPort"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 5
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(201, 93)
        Me.CancelButton.Name = "btnCancelSerialPort"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'FskForRttyCheckBox
        '
        Me.FskForRttyCheckBox.AutoSize = True
        Me.FskForRttyCheckBox.Location = New System.Drawing.Point(18, 97)
        Me.FskForRttyCheckBox.Name = "cbFSKforRTTY"
        Me.FskForRttyCheckBox.Size = New System.Drawing.Size(93, 17)
        Me.FskForRttyCheckBox.TabIndex = 7
        Me.FskForRttyCheckBox.Text = "FSK for RTTY"
        Me.FskForRttyCheckBox.UseVisualStyleBackColor = True
        Me.FskForRttyCheckBox.Visible = False
        '
        'SerialPortSetupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(289, 135)
        Me.Controls.Add(Me.FskForRttyCheckBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.TxdAsPttCheckBox)
        Me.Controls.Add(Me.DtrAsPttCheckBox)
        Me.Controls.Add(Me.RtsAsPttCheckBox)
        Me.Controls.Add(Me.SelectPortLabel)
        Me.Controls.Add(Me.SerialPortComboBox)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSerialPortSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PTT Serial Port Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SelectPortLabel As System.Windows.Forms.Label
    Friend WithEvents RtsAsPttCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DtrAsPttCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TxdAsPttCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents FskForRttyCheckBox As System.Windows.Forms.CheckBox
End Class
