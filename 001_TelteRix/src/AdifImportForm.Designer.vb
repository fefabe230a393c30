<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdifImportForm
    Inherits System.Windows.Forms.Form

	#Region "Windows Form Designer generated code "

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

    Private components As System.ComponentModel.Container

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdifImportForm))
        Me._titleLabel = New System.Windows.Forms.Label
        Me._importProgressBar = New System.Windows.Forms.ProgressBar
        Me._completeLabel = New System.Windows.Forms.Label
        Me._closeButton = New System.Windows.Forms.Button
        Me._openFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        '_titleLabel
        '
        Me._titleLabel.AutoSize = True
        Me._titleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._titleLabel.Location = New System.Drawing.Point(13, 13)
        Me._titleLabel.Name = "lblADIFImportTitle"
        Me._titleLabel.Size = New System.Drawing.Size(187, 16)
        Me._titleLabel.TabIndex = 0
        Me._titleLabel.Text = "Importing ADIF File to Log"
        '
        '_importProgressBar
        '
        Me._importProgressBar.Location = New System.Drawing.Point(16, 44)
        Me._importProgressBar.Name = "pgbADIFImport"
        Me._importProgressBar.Size = New System.Drawing.Size(282, 23)
        Me._importProgressBar.TabIndex = 1
        '
        '_completeLabel
        '
        Me._completeLabel.AutoSize = True
        Me._completeLabel.Location = New System.Drawing.Point(13, 84)
        Me._completeLabel.Name = "lblADIFImportComplete"
        Me._completeLabel.Size = New System.Drawing.Size(0, 13)
        Me._completeLabel.TabIndex = 2
        '
        '_closeButton
        '
        Me._closeButton.Location = New System.Drawing.Point(223, 79)
        Me._closeButton.Name = "btnADIFImportClose"
        Me._closeButton.Size = New System.Drawing.Size(75, 23)
        Me._closeButton.TabIndex = 3
        Me._closeButton.Text = "Close"
        Me._closeButton.UseVisualStyleBackColor = True
        AddHandler Me._closeButton.Click, Sub(sender As Object, e As System.EventArgs) Close()
        '
        '_openFileDialog
        '
        Me._openFileDialog.FileName = "OpenFileDialog1"
        '
        'AdifImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 123)
        Me.Controls.Add(Me._closeButton)
        Me.Controls.Add(Me._completeLabel)
        Me.Controls.Add(Me._importProgressBar)
        Me.Controls.Add(Me._titleLabel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmADIFImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Log to ADIF File"
        AddHandler Me.Load, AddressOf AdifImportForm_Load
        AddHandler Me.Shown, AddressOf AdifImportForm_Shown
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend _titleLabel As System.Windows.Forms.Label
    Friend _importProgressBar As System.Windows.Forms.ProgressBar
    Friend _completeLabel As System.Windows.Forms.Label
    Friend _closeButton As System.Windows.Forms.Button
    Friend _openFileDialog As System.Windows.Forms.OpenFileDialog

	#End Region
End Class
