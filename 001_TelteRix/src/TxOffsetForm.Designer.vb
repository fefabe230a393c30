<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TxOffsetForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TxOffsetForm))
        Me.lblTXOffset = New System.Windows.Forms.Label()
        Me.txtTXOffset = New System.Windows.Forms.TextBox()
        Me.lblHz = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTXOffset
        '
        Me.lblTXOffset.AutoSize = True
        Me.lblTXOffset.Location = New System.Drawing.Point(9, 10)
        Me.lblTXOffset.Name = "lblTXOffset"
        Me.lblTXOffset.Size = New System.Drawing.Size(81, 13)
        Me.lblTXOffset.TabIndex = 0
        Me.lblTXOffset.Text = "Enter TX offset:"
        '
        'txtTXOffset
        '
        Me.txtTXOffset.Location = New System.Drawing.Point(96, 7)
        Me.txtTXOffset.MaxLength = 3
        Me.txtTXOffset.Name = "txtTXOffset"
        Me.txtTXOffset.Size = New System.Drawing.Size(27, 20)
        Me.txtTXOffset.TabIndex = 1
        Me.txtTXOffset.Text = "000"
        '
        'lblHz
        '
        Me.lblHz.AutoSize = True
        Me.lblHz.Location = New System.Drawing.Point(129, 10)
        Me.lblHz.Name = "lblHz"
        Me.lblHz.Size = New System.Drawing.Size(20, 13)
        Me.lblHz.TabIndex = 2
        Me.lblHz.Text = "Hz"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 33)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(93, 33)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TxOffsetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(197, 66)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblHz)
        Me.Controls.Add(Me.txtTXOffset)
        Me.Controls.Add(Me.lblTXOffset)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTXOffset"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter TX Offset"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblTXOffset As System.Windows.Forms.Label
    Private WithEvents txtTXOffset As System.Windows.Forms.TextBox
    Private WithEvents lblHz As System.Windows.Forms.Label
    Private WithEvents btnSave As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
End Class
