<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me._titleLabel = New System.Windows.Forms.Label()
        Me._copyrightLabel = New System.Windows.Forms.Label()
        Me._versionLabel = New System.Windows.Forms.Label()
        Me._closeButton = New System.Windows.Forms.Button()
        Me._rightsLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me._titleLabel.AutoSize = True
        Me._titleLabel.BackColor = System.Drawing.Color.Transparent
        Me._titleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._titleLabel.ForeColor = System.Drawing.Color.White
        Me._titleLabel.Location = New System.Drawing.Point(12, 20)
        Me._titleLabel.Name = "Label1"
        Me._titleLabel.Size = New System.Drawing.Size(120, 18)
        Me._titleLabel.TabIndex = 0
        Me._titleLabel.Text = "TelteRix"
        '
        'Label2
        '
        Me._copyrightLabel.AutoSize = True
        Me._copyrightLabel.BackColor = System.Drawing.Color.Transparent
        Me._copyrightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._copyrightLabel.ForeColor = System.Drawing.Color.White
        Me._copyrightLabel.Location = New System.Drawing.Point(12, 65)
        Me._copyrightLabel.Name = "Label2"
        Me._copyrightLabel.Size = New System.Drawing.Size(142, 16)
        Me._copyrightLabel.TabIndex = 1
        Me._copyrightLabel.Text = "Copyright 2021 CALRALIN"
        '
        'Label3
        '
        Me._versionLabel.AutoSize = True
        Me._versionLabel.BackColor = System.Drawing.Color.Transparent
        Me._versionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._versionLabel.ForeColor = System.Drawing.Color.White
        Me._versionLabel.Location = New System.Drawing.Point(12, 43)
        Me._versionLabel.Name = "Label3"
        Me._versionLabel.Size = New System.Drawing.Size(84, 16)
        Me._versionLabel.TabIndex = 2
        Me._versionLabel.Text = "Version 1.0.1"
        '
        'btnAboutClose
        '
        Me._closeButton.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me._closeButton.Location = New System.Drawing.Point(238, 123)
        Me._closeButton.Name = "btnAboutClose"
        Me._closeButton.Size = New System.Drawing.Size(75, 23)
        Me._closeButton.TabIndex = 3
        Me._closeButton.Text = "Close"
        Me._closeButton.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me._rightsLabel.AutoSize = True
        Me._rightsLabel.BackColor = System.Drawing.Color.Transparent
        Me._rightsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._rightsLabel.ForeColor = System.Drawing.Color.White
        Me._rightsLabel.Location = New System.Drawing.Point(12, 88)
        Me._rightsLabel.Name = "Label4"
        Me._rightsLabel.Size = New System.Drawing.Size(127, 16)
        Me._rightsLabel.TabIndex = 4
        Me._rightsLabel.Text = "All Rights Reserved"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(10, Byte), Integer), CType(CType(36, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(325, 158)
        Me.Controls.Add(Me._rightsLabel)
        Me.Controls.Add(Me._closeButton)
        Me.Controls.Add(Me._versionLabel)
        Me.Controls.Add(Me._copyrightLabel)
        Me.Controls.Add(Me._titleLabel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About TelteRix"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _copyrightLabel As System.Windows.Forms.Label
    Friend WithEvents _versionLabel As System.Windows.Forms.Label
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _rightsLabel As System.Windows.Forms.Label
End Class
