Partial Public NotInheritable Class ReceiveFileForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lblReceivingFile = New System.Windows.Forms.Label()
        Me.lblReceiveStatus = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblAbortReason = New System.Windows.Forms.Label()
        Me.pgbRXFile = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'lblReceivingFile
        '
        Me.lblReceivingFile.AutoSize = True
        Me.lblReceivingFile.Location = New System.Drawing.Point(13, 13)
        Me.lblReceivingFile.Name = "lblReceivingFile"
        Me.lblReceivingFile.Size = New System.Drawing.Size(77, 13)
        Me.lblReceivingFile.TabIndex = 0
        Me.lblReceivingFile.Text = "Receiving file: "
        '
        'lblReceiveStatus
        '
        Me.lblReceiveStatus.AutoSize = True
        Me.lblReceiveStatus.Location = New System.Drawing.Point(59, 91)
        Me.lblReceiveStatus.Name = "lblReceiveStatus"
        Me.lblReceiveStatus.Size = New System.Drawing.Size(71, 13)
        Me.lblReceiveStatus.TabIndex = 1
        Me.lblReceiveStatus.Text = "waiting for file"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(410, 115)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        AddHandler btnCancel.Click, AddressOf Me.btnCancel_Click
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(319, 115)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        AddHandler btnOk.Click, AddressOf Me.btnOk_Click
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(13, 91)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(40, 13)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Status:"
        '
        'lblAbortReason
        '
        Me.lblAbortReason.AutoSize = True
        Me.lblAbortReason.Location = New System.Drawing.Point(13, 120)
        Me.lblAbortReason.Name = "lblAbortReason"
        Me.lblAbortReason.Size = New System.Drawing.Size(70, 13)
        Me.lblAbortReason.TabIndex = 5
        Me.lblAbortReason.Text = "Abort reason:"
        Me.lblAbortReason.Visible = False
        '
        'pgbRXFile
        '
        Me.pgbRXFile.Location = New System.Drawing.Point(16, 48)
        Me.pgbRXFile.Name = "pgbRXFile"
        Me.pgbRXFile.Size = New System.Drawing.Size(469, 23)
        Me.pgbRXFile.TabIndex = 6
        '
        'frmRecieveFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.pgbRXFile)
        Me.Controls.Add(Me.lblAbortReason)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblReceiveStatus)
        Me.Controls.Add(Me.lblReceivingFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecieveFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Receive File"
        AddHandler Load, AddressOf Me.frmRecieveFile_Load
        AddHandler FormClosed, AddressOf Me.frmRecieveFile_FormClosed
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "private variables"

    Private lblReceivingFile As System.Windows.Forms.Label
    Private lblReceiveStatus As System.Windows.Forms.Label
    Private btnCancel As System.Windows.Forms.Button
    Private btnOk As System.Windows.Forms.Button
    Private lblStatus As System.Windows.Forms.Label
    Private lblAbortReason As System.Windows.Forms.Label
    Private pgbRXFile As System.Windows.Forms.ProgressBar
#End Region
End Class
