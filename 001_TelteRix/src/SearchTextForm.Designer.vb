<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchTextForm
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
        Me.lblMCDSearchText1 = New System.Windows.Forms.Label()
        Me.lblMCDSearchText2 = New System.Windows.Forms.Label()
        Me.tbMCDSearchText = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblMCDSearchText3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMCDSearchText1
        '
        Me.lblMCDSearchText1.AutoSize = True
        Me.lblMCDSearchText1.Location = New System.Drawing.Point(13, 13)
        Me.lblMCDSearchText1.Name = "lblMCDSearchText1"
        Me.lblMCDSearchText1.Size = New System.Drawing.Size(282, 13)
        Me.lblMCDSearchText1.TabIndex = 0
        Me.lblMCDSearchText1.Text = "Which text would you like TelteRix to look for on the"
        '
        'lblMCDSearchText2
        '
        Me.lblMCDSearchText2.AutoSize = True
        Me.lblMCDSearchText2.Location = New System.Drawing.Point(13, 26)
        Me.lblMCDSearchText2.Name = "lblMCDSearchText2"
        Me.lblMCDSearchText2.Size = New System.Drawing.Size(114, 13)
        Me.lblMCDSearchText2.TabIndex = 1
        Me.lblMCDSearchText2.Text = "Multi Channel Display?"
        '
        'tbMCDSearchText
        '
        Me.tbMCDSearchText.Location = New System.Drawing.Point(78, 66)
        Me.tbMCDSearchText.MaxLength = 10
        Me.tbMCDSearchText.Name = "tbMCDSearchText"
        Me.tbMCDSearchText.Size = New System.Drawing.Size(74, 20)
        Me.tbMCDSearchText.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 69)
        Me.Label1.Name = "label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Search for:"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(219, 64)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        AddHandler Me.btnOK.Click, AddressOf Me.btnOK_Click
        '
        'lblMCDSearchText3
        '
        Me.lblMCDSearchText3.AutoSize = True
        Me.lblMCDSearchText3.Location = New System.Drawing.Point(13, 39)
        Me.lblMCDSearchText3.Name = "lblMCDSearchText3"
        Me.lblMCDSearchText3.Size = New System.Drawing.Size(161, 13)
        Me.lblMCDSearchText3.TabIndex = 5
        Me.lblMCDSearchText3.Text = "(the search is not case sensitive)"
        '
        'SearchTextForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 103)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMCDSearchText3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbMCDSearchText)
        Me.Controls.Add(Me.lblMCDSearchText2)
        Me.Controls.Add(Me.lblMCDSearchText1)
        Me.Name = "frmMCDSearchText"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Multi Channel Display Search Text"
        AddHandler Me.Load, AddressOf Me.SearchTextForm_Load
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private lblMCDSearchText1 As System.Windows.Forms.Label
    Private lblMCDSearchText2 As System.Windows.Forms.Label
    Private tbMCDSearchText As System.Windows.Forms.TextBox
    Private Label1 As System.Windows.Forms.Label
    Private btnOK As System.Windows.Forms.Button
    Private lblMCDSearchText3 As System.Windows.Forms.Label
End Class
