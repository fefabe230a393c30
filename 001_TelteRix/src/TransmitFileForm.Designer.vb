Partial Class TransmitFileForm
    Inherits System.Windows.Forms.Form

    'Designer
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents lblStatus As System.Windows.Forms.Label
    Private WithEvents btnOk As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents lblTransmitStatus As System.Windows.Forms.Label
    Private WithEvents lblTransmitFile As System.Windows.Forms.Label
    Private WithEvents lblAbortReason As System.Windows.Forms.Label
    Private WithEvents pgbTXFile As System.Windows.Forms.ProgressBar
    Private Sub InitializeComponent()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblTransmitStatus = New System.Windows.Forms.Label()
        Me.lblTransmitFile = New System.Windows.Forms.Label()
        Me.lblAbortReason = New System.Windows.Forms.Label()
        Me.pgbTXFile = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 90)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(40, 13)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.Text = "Status:"
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(318, 115)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(409, 115)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblTransmitStatus
        '
        Me.lblTransmitStatus.AutoSize = True
        Me.lblTransmitStatus.Location = New System.Drawing.Point(58, 90)
        Me.lblTransmitStatus.Name = "lblTransmitStatus"
        Me.lblTransmitStatus.Size = New System.Drawing.Size(94, 13)
        Me.lblTransmitStatus.TabIndex = 6
        Me.lblTransmitStatus.Text = "waiting to send file"
        '
        'lblTransmitFile
        '
        Me.lblTransmitFile.AutoSize = True
        Me.lblTransmitFile.Location = New System.Drawing.Point(12, 13)
        Me.lblTransmitFile.Name = "lblTransmitFile"
        Me.lblTransmitFile.Size = New System.Drawing.Size(86, 13)
        Me.lblTransmitFile.TabIndex = 5
        Me.lblTransmitFile.Text = "Transmitting file: "
        '
        'lblAbortReason
        '
        Me.lblAbortReason.AutoSize = True
        Me.lblAbortReason.Location = New System.Drawing.Point(12, 120)
        Me.lblAbortReason.Name = "lblAbortReason"
        Me.lblAbortReason.Size = New System.Drawing.Size(70, 13)
        Me.lblAbortReason.TabIndex = 10
        Me.lblAbortReason.Text = "Abort reason:"
        '
        'pgbTXFile
        '
        Me.pgbTXFile.Location = New System.Drawing.Point(15, 48)
        Me.pgbTXFile.Name = "pgbTXFile"
        Me.pgbTXFile.Size = New System.Drawing.Size(469, 23)
        Me.pgbTXFile.TabIndex = 11
        '
        'frmTransmitFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.pgbTXFile)
        Me.Controls.Add(Me.lblAbortReason)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTransmitStatus)
        Me.Controls.Add(Me.lblTransmitFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransmitFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transmit File"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
