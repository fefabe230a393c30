Partial Class WaterfallPaletteForm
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnLevel1 = New System.Windows.Forms.Button()
        Me.btnLevel2 = New System.Windows.Forms.Button()
        Me.btnLevel3 = New System.Windows.Forms.Button()
        Me.btnLevel4 = New System.Windows.Forms.Button()
        Me.btnLevel5 = New System.Windows.Forms.Button()
        Me.btnLevel6 = New System.Windows.Forms.Button()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.btnSpectrum = New System.Windows.Forms.Button()
        Me.btnLevel7 = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(248, 66)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        AddHandler Me.btnSave.Click, New System.EventHandler(AddressOf Me.btnSave_Click)
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(329, 66)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        AddHandler Me.btnCancel.Click, New System.EventHandler(AddressOf Me.btnCancel_Click)
        '
        'btnLevel1
        '
        Me.btnLevel1.Location = New System.Drawing.Point(11, 23)
        Me.btnLevel1.Name = "btnLevel1"
        Me.btnLevel1.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel1.TabIndex = 3
        Me.btnLevel1.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel1.Click, New System.EventHandler(AddressOf Me.btnLevel1_Click)
        '
        'btnLevel2
        '
        Me.btnLevel2.Location = New System.Drawing.Point(68, 23)
        Me.btnLevel2.Name = "btnLevel2"
        Me.btnLevel2.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel2.TabIndex = 4
        Me.btnLevel2.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel2.Click, New System.EventHandler(AddressOf Me.btnLevel2_Click)
        '
        'btnLevel3
        '
        Me.btnLevel3.Location = New System.Drawing.Point(125, 23)
        Me.btnLevel3.Name = "btnLevel3"
        Me.btnLevel3.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel3.TabIndex = 5
        Me.btnLevel3.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel3.Click, New System.EventHandler(AddressOf Me.btnLevel3_Click)
        '
        'btnLevel4
        '
        Me.btnLevel4.Location = New System.Drawing.Point(182, 23)
        Me.btnLevel4.Name = "btnLevel4"
        Me.btnLevel4.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel4.TabIndex = 6
        Me.btnLevel4.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel4.Click, New System.EventHandler(AddressOf Me.btnLevel4_Click)
        '
        'btnLevel5
        '
        Me.btnLevel5.Location = New System.Drawing.Point(239, 23)
        Me.btnLevel5.Name = "btnLevel5"
        Me.btnLevel5.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel5.TabIndex = 7
        Me.btnLevel5.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel5.Click, New System.EventHandler(AddressOf Me.btnLevel5_Click)
        '
        'btnLevel6
        '
        Me.btnLevel6.Location = New System.Drawing.Point(296, 23)
        Me.btnLevel6.Name = "btnLevel6"
        Me.btnLevel6.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel6.TabIndex = 8
        Me.btnLevel6.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel6.Click, New System.EventHandler(AddressOf Me.btnLevel6_Click)
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(134, 65)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(108, 23)
        Me.btnRestore.TabIndex = 9
        Me.btnRestore.Text = "Restore Defaults"
        Me.btnRestore.UseVisualStyleBackColor = True
        AddHandler Me.btnRestore.Click, New System.EventHandler(AddressOf Me.btnRestore_Click)
        '
        'btnSpectrum
        '
        Me.btnSpectrum.Location = New System.Drawing.Point(11, 65)
        Me.btnSpectrum.Name = "btnSpectrum"
        Me.btnSpectrum.Size = New System.Drawing.Size(61, 23)
        Me.btnSpectrum.TabIndex = 10
        Me.btnSpectrum.UseVisualStyleBackColor = True
        AddHandler Me.btnSpectrum.Click, New System.EventHandler(AddressOf Me.btnSpectrum_Click)
        '
        'btnLevel7
        '
        Me.btnLevel7.Location = New System.Drawing.Point(353, 23)
        Me.btnLevel7.Name = "btnLevel7"
        Me.btnLevel7.Size = New System.Drawing.Size(51, 23)
        Me.btnLevel7.TabIndex = 11
        Me.btnLevel7.UseVisualStyleBackColor = True
        AddHandler Me.btnLevel7.Click, New System.EventHandler(AddressOf Me.btnLevel7_Click)
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(8, 7)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(45, 13)
        Me.label1.TabIndex = 12
        Me.label1.Text = "Level 1:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(65, 7)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(45, 13)
        Me.label2.TabIndex = 13
        Me.label2.Text = "Level 2:"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(122, 7)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(45, 13)
        Me.label3.TabIndex = 14
        Me.label3.Text = "Level 3:"
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(179, 7)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(45, 13)
        Me.label4.TabIndex = 15
        Me.label4.Text = "Level 4:"
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(236, 7)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(45, 13)
        Me.label5.TabIndex = 16
        Me.label5.Text = "Level 5:"
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(293, 7)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(45, 13)
        Me.label6.TabIndex = 17
        Me.label6.Text = "Level 6:"
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(350, 7)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(45, 13)
        Me.label7.TabIndex = 18
        Me.label7.Text = "Level 7:"
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(8, 49)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(55, 13)
        Me.label8.TabIndex = 19
        Me.label8.Text = "Spectrum:"
        '
        'WaterfallPaletteForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 102)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.btnLevel7)
        Me.Controls.Add(Me.btnSpectrum)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.btnLevel6)
        Me.Controls.Add(Me.btnLevel5)
        Me.Controls.Add(Me.btnLevel4)
        Me.Controls.Add(Me.btnLevel3)
        Me.Controls.Add(Me.btnLevel2)
        Me.Controls.Add(Me.btnLevel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWaterfallPalette"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adjust Waterfall Palette and Spectrum Colors"
        AddHandler Load, New System.EventHandler(AddressOf Me.frmWaterfallPalette_Load)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private btnSave As System.Windows.Forms.Button
    Private btnCancel As System.Windows.Forms.Button
    Private btnLevel1 As System.Windows.Forms.Button
    Private btnLevel2 As System.Windows.Forms.Button
    Private btnLevel3 As System.Windows.Forms.Button
    Private btnLevel4 As System.Windows.Forms.Button
    Private btnLevel5 As System.Windows.Forms.Button
    Private btnLevel6 As System.Windows.Forms.Button
    Private btnRestore As System.Windows.Forms.Button
    Private btnSpectrum As System.Windows.Forms.Button
    Private btnLevel7 As System.Windows.Forms.Button
    Private label1 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private label3 As System.Windows.Forms.Label
    Private label4 As System.Windows.Forms.Label
    Private label5 As System.Windows.Forms.Label
    Private label6 As System.Windows.Forms.Label
    Private label7 As System.Windows.Forms.Label
    Private label8 As System.Windows.Forms.Label
    Private colorDialog1 As System.Windows.Forms.ColorDialog
End Class
