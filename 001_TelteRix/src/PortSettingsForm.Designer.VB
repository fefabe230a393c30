Partial Class PortSettingsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PortSettingsForm))
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblLPTAddress = New System.Windows.Forms.Label
        Me.cmbLPTPortAddress = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(92, 68)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(173, 68)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblLPTAddress
        '
        Me.lblLPTAddress.AutoSize = True
        Me.lblLPTAddress.Location = New System.Drawing.Point(13, 29)
        Me.lblLPTAddress.Name = "lblLPTAddress"
        Me.lblLPTAddress.Size = New System.Drawing.Size(157, 13)
        Me.lblLPTAddress.TabIndex = 2
        Me.lblLPTAddress.Text = "Please select LPT port address:"
        '
        'cmbLPTPortAddress
        '
        Me.cmbLPTPortAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLPTPortAddress.FormattingEnabled = True
        Me.cmbLPTPortAddress.Location = New System.Drawing.Point(176, 26)
        Me.cmbLPTPortAddress.Name = "cmbLPTPortAddress"
        Me.cmbLPTPortAddress.Size = New System.Drawing.Size(72, 21)
        Me.cmbLPTPortAddress.TabIndex = 3
        '
        'PortSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 103)
        Me.Controls.Add(Me.cmbLPTPortAddress)
        Me.Controls.Add(Me.lblLPTAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLPTPortSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PTT Parallel Port Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnSave As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents lblLPTAddress As System.Windows.Forms.Label
    Private WithEvents cmbLPTPortAddress As System.Windows.Forms.ComboBox
End Class
