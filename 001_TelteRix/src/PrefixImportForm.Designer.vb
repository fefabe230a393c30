Partial Public NotInheritable Class PrefixImportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend _importProgressBar As System.Windows.Forms.ProgressBar
    Friend _closeButton As System.Windows.Forms.Button
    Friend _importLabel As System.Windows.Forms.Label
    Friend _completeLabel As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me._importProgressBar = New System.Windows.Forms.ProgressBar
        Me._closeButton = New System.Windows.Forms.Button
        Me._importLabel = New System.Windows.Forms.Label
        Me._completeLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'openFileDialog1
        '
        Me.openFileDialog1.FileName = "openFileDialog1"
        '
        '_importProgressBar
        '
        Me._importProgressBar.Location = New System.Drawing.Point(14, 45)
        Me._importProgressBar.Name = "pgbImportPrefixFile"
        Me._importProgressBar.Size = New System.Drawing.Size(282, 23)
        Me._importProgressBar.TabIndex = 2
        '
        '_closeButton
        '
        Me._closeButton.Location = New System.Drawing.Point(221, 88)
        Me._closeButton.Name = "btnImportPrefixFileClose"
        Me._closeButton.Size = New System.Drawing.Size(75, 23)
        Me._closeButton.TabIndex = 4
        Me._closeButton.Text = "Close"
        Me._closeButton.UseVisualStyleBackColor = True
        AddHandler Me._closeButton.Click, New System.EventHandler(AddressOf Me.btnImportPrefixFileClose_Click)
        '
        '_importLabel
        '
        Me._importLabel.AutoSize = True
        Me._importLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._importLabel.Location = New System.Drawing.Point(11, 22)
        Me._importLabel.Name = "lblImportPrefixFile"
        Me._importLabel.Size = New System.Drawing.Size(145, 16)
        Me._importLabel.TabIndex = 5
        Me._importLabel.Text = "Importing Prefix File"
        '
        '_completeLabel
        '
        Me._completeLabel.AutoSize = True
        Me._completeLabel.Location = New System.Drawing.Point(12, 93)
        Me._completeLabel.Name = "lblPrefixImportComplete"
        Me._completeLabel.Size = New System.Drawing.Size(0, 13)
        Me._completeLabel.TabIndex = 6
        '
        'PrefixImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 123)
        Me.Controls.Add(Me._completeLabel)
        Me.Controls.Add(Me._importLabel)
        Me.Controls.Add(Me._closeButton)
        Me.Controls.Add(Me._importProgressBar)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportPrefixFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmImpotPrefixFile"
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.frmImpotPrefixFile_Load)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
