Partial Class SampleFrequencyForm
    Inherits System.Windows.Forms.Form

    'Für den Windows Form-Designer erforderlich
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmbSampleFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblSampleFrequency As System.Windows.Forms.Label
    Friend WithEvents lblHz As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents nudFreq As System.Windows.Forms.NumericUpDown

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SampleFrequencyForm))
        Me.cmbSampleFrequency = New System.Windows.Forms.ComboBox()
        Me.lblSampleFrequency = New System.Windows.Forms.Label()
        Me.lblHz = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.nudFreq = New System.Windows.Forms.NumericUpDown()
        CType(Me.nudFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSampleFrequency
        '
        Me.cmbSampleFrequency.FormattingEnabled = True
        Me.cmbSampleFrequency.Items.AddRange(New Object() {"6000", "8000", "11025", "11100", "12000", "16000", "18000", "22050", "24000", "44100", "48000"})
        Me.cmbSampleFrequency.Location = New System.Drawing.Point(145, 10)
        Me.cmbSampleFrequency.Name = "cmbSampleFrequency"
        Me.cmbSampleFrequency.Size = New System.Drawing.Size(66, 21)
        Me.cmbSampleFrequency.TabIndex = 0
        '
        'lblSampleFrequency
        '
        Me.lblSampleFrequency.AutoSize = True
        Me.lblSampleFrequency.Location = New System.Drawing.Point(13, 13)
        Me.lblSampleFrequency.Name = "lblSampleFrequency"
        Me.lblSampleFrequency.Size = New System.Drawing.Size(126, 13)
        Me.lblSampleFrequency.TabIndex = 1
        Me.lblSampleFrequency.Text = "Select sample frequency:"
        '
        'lblHz
        '
        Me.lblHz.AutoSize = True
        Me.lblHz.Location = New System.Drawing.Point(238, 13)
        Me.lblHz.Name = "lblHz"
        Me.lblHz.Size = New System.Drawing.Size(20, 13)
        Me.lblHz.TabIndex = 2
        Me.lblHz.Text = "Hz"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(102, 45)
        Me.btnSave.Name = "lblSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(183, 45)
        Me.btnCancel.Name = "lblCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'nudFreq
        '
        Me.nudFreq.Location = New System.Drawing.Point(214, 10)
        Me.nudFreq.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFreq.Name = "nudFreq"
        Me.nudFreq.Size = New System.Drawing.Size(18, 20)
        Me.nudFreq.TabIndex = 5
        '
        'SampleFrequencyForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 82)
        Me.Controls.Add(Me.nudFreq)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblHz)
        Me.Controls.Add(Me.lblSampleFrequency)
        Me.Controls.Add(Me.cmbSampleFrequency)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSampleFrequency"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Sample Frequency"
        CType(Me.nudFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
