<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdifExportForm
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

    Friend _closeButton As System.Windows.Forms.Button
    Friend _exportProgress As System.Windows.Forms.ProgressBar
    Friend _titleLabel As System.Windows.Forms.Label
    Friend _saveDialog As System.Windows.Forms.SaveFileDialog
    Friend _statusLabel As System.Windows.Forms.Label
    Private calritraDataSet As TelteRix.calritraDataSet
    Private LogbookTableAdapter As DataTableAdapter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdifExportForm))
        Me._closeButton = New System.Windows.Forms.Button()
        Me._exportProgress = New System.Windows.Forms.ProgressBar()
        Me._titleLabel = New System.Windows.Forms.Label()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me._statusLabel = New System.Windows.Forms.Label()
        Me.calritraDataSet = New TelteRix.calritraDataSet()
        Me.LogbookTableAdapter = New DataTableAdapter()
        CType(Me.calritraDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnADIFExportClose
        '
        Me._closeButton.Location = New System.Drawing.Point(213, 78)
        Me._closeButton.Name = "btnADIFExportClose"
        Me._closeButton.Size = New System.Drawing.Size(75, 23)
        Me._closeButton.TabIndex = 6
        Me._closeButton.Text = "Close"
        Me._closeButton.UseVisualStyleBackColor = True
        AddHandler Me._closeButton.Click, Sub(sender As Object, e As System.EventArgs) Close()
        '
        'pgbADIFExport
        '
        Me._exportProgress.Location = New System.Drawing.Point(16, 44)
        Me._exportProgress.Name = "pgbADIFExport"
        Me._exportProgress.Size = New System.Drawing.Size(272, 23)
        Me._exportProgress.TabIndex = 5
        '
        'lblADIFExportTitle
        '
        Me._titleLabel.AutoSize = True
        Me._titleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._titleLabel.Location = New System.Drawing.Point(13, 13)
        Me._titleLabel.Name = "lblADIFExportTitle"
        Me._titleLabel.Size = New System.Drawing.Size(188, 16)
        Me._titleLabel.TabIndex = 4
        Me._titleLabel.Text = "Exporting Log to ADIF File"
        '
        'lblADIFExportComplete
        '
        Me._statusLabel.AutoSize = True
        Me._statusLabel.Location = New System.Drawing.Point(15, 88)
        Me._statusLabel.Name = "lblADIFExportComplete"
        Me._statusLabel.Size = New System.Drawing.Size(0, 13)
        Me._statusLabel.TabIndex = 7
        '
        'calritraDataSet
        '
        Me.calritraDataSet.DataSetName = "calritraDataSet"
        Me.calritraDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LogbookTableAdapter
        '
        Me.LogbookTableAdapter.SetClearBeforeFill(True)
        '
        'frmADIFExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 123)
        Me.Controls.Add(Me._statusLabel)
        Me.Controls.Add(Me._closeButton)
        Me.Controls.Add(Me._exportProgress)
        Me.Controls.Add(Me._titleLabel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmADIFExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Log to ADIF File"
        AddHandler Me.Load, AddressOf AdifExportForm_Load
        AddHandler Me.Shown, AddressOf AdifExportForm_Shown
        CType(Me.calritraDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
