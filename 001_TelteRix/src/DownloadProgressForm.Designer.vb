Partial Class DownloadProgressForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.pbDownloadUpdate = New System.Windows.Forms.ProgressBar
        Me.lblDownloadUpdate = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'pbDownloadUpdate
        '
        Me.pbDownloadUpdate.Location = New System.Drawing.Point(24, 62)
        Me.pbDownloadUpdate.Name = "pbDownloadUpdate"
        Me.pbDownloadUpdate.Size = New System.Drawing.Size(284, 23)
        Me.pbDownloadUpdate.TabIndex = 0
        '
        'lblDownloadUpdate
        '
        Me.lblDownloadUpdate.AutoSize = True
        Me.lblDownloadUpdate.Location = New System.Drawing.Point(21, 36)
        Me.lblDownloadUpdate.Name = "lblDownloadUpdate"
        Me.lblDownloadUpdate.Size = New System.Drawing.Size(226, 13)
        Me.lblDownloadUpdate.TabIndex = 1
        Me.lblDownloadUpdate.Text = "Downloading latest version of TelteRix..."
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(233, 103)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmDownloadUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 149)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblDownloadUpdate)
        Me.Controls.Add(Me.pbDownloadUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDownloadUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Downloading Latest Version"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private pbDownloadUpdate As System.Windows.Forms.ProgressBar
    Private lblDownloadUpdate As System.Windows.Forms.Label
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
