<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OperatorInfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OperatorInfoForm))
        Me.CallsignLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.GridLabel = New System.Windows.Forms.Label()
        Me.CallsignBox = New System.Windows.Forms.TextBox()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.CityBox = New System.Windows.Forms.TextBox()
        Me.GridBox = New System.Windows.Forms.TextBox()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.StateLabel = New System.Windows.Forms.Label()
        Me.StateBox = New System.Windows.Forms.TextBox()
        Me.CountyLabel = New System.Windows.Forms.Label()
        Me.CountyBox = New System.Windows.Forms.TextBox()
        Me.WebLabel = New System.Windows.Forms.Label()
        Me.WebBox = New System.Windows.Forms.TextBox()
        Me.lblIOTA = New System.Windows.Forms.Label()
        Me.lblCQZ = New System.Windows.Forms.Label()
        Me.lblITUZ = New System.Windows.Forms.Label()
        Me.lblQSL_VIA = New System.Windows.Forms.Label()
        Me.lblEPC = New System.Windows.Forms.Label()
        Me.lblTenX = New System.Windows.Forms.Label()
        Me.txtIOTA = New System.Windows.Forms.TextBox()
        Me.txtCQZ = New System.Windows.Forms.TextBox()
        Me.txtITUZ = New System.Windows.Forms.TextBox()
        Me.txtQSL_VIA = New System.Windows.Forms.TextBox()
        Me.txtEPC = New System.Windows.Forms.TextBox()
        Me.txtTenX = New System.Windows.Forms.TextBox()
        Me.lblQRZUserName = New System.Windows.Forms.Label()
        Me.gbQRZInfo = New System.Windows.Forms.GroupBox()
        Me.cbQRZXML = New System.Windows.Forms.CheckBox()
        Me.txtQRZPassword = New System.Windows.Forms.TextBox()
        Me.txtQRZUserName = New System.Windows.Forms.TextBox()
        Me.lblQRZPassword = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbKilometers = New System.Windows.Forms.RadioButton()
        Me.rbMiles = New System.Windows.Forms.RadioButton()
        Me.gbQRZInfo.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CallsignLabel
        '
        Me.CallsignLabel.AutoSize = True
        Me.CallsignLabel.Location = New System.Drawing.Point(51, 58)
        Me.CallsignLabel.Name = "lblOperatorCallsign"
        Me.CallsignLabel.Size = New System.Drawing.Size(46, 13)
        Me.CallsignLabel.TabIndex = 0
        Me.CallsignLabel.Text = "Callsign:"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(59, 87)
        Me.NameLabel.Name = "lblOperatorName"
        Me.NameLabel.Size = New System.Drawing.Size(38, 13)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Name:"
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.Location = New System.Drawing.Point(70, 117)
        Me.CityLabel.Name = "lblOperatorCity"
        Me.CityLabel.Size = New System.Drawing.Size(27, 13)
        Me.CityLabel.TabIndex = 0
        Me.CityLabel.Text = "City:"
        '
        'GridLabel
        '
        Me.GridLabel.AutoSize = True
        Me.GridLabel.Location = New System.Drawing.Point(68, 201)
        Me.GridLabel.Name = "lblOperatorGrid"
        Me.GridLabel.Size = New System.Drawing.Size(29, 13)
        Me.GridLabel.TabIndex = 0
        Me.GridLabel.Text = "Grid:"
        '
        'CallsignBox
        '
        Me.CallsignBox.Location = New System.Drawing.Point(103, 55)
        Me.CallsignBox.MaxLength = 25
        Me.CallsignBox.Name = "txtOperatorCallsign"
        Me.CallsignBox.Size = New System.Drawing.Size(100, 20)
        Me.CallsignBox.TabIndex = 1
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(103, 84)
        Me.NameBox.MaxLength = 50
        Me.NameBox.Name = "txtOperatorName"
        Me.NameBox.Size = New System.Drawing.Size(177, 20)
        Me.NameBox.TabIndex = 2
        '
        'CityBox
        '
        Me.CityBox.Location = New System.Drawing.Point(103, 114)
        Me.CityBox.MaxLength = 50
        Me.CityBox.Name = "txtOperatorCity"
        Me.CityBox.Size = New System.Drawing.Size(177, 20)
        Me.CityBox.TabIndex = 3
        '
        'GridBox
        '
        Me.GridBox.Location = New System.Drawing.Point(103, 198)
        Me.GridBox.MaxLength = 6
        Me.GridBox.Name = "txtOperatorGrid"
        Me.GridBox.Size = New System.Drawing.Size(100, 20)
        Me.GridBox.TabIndex = 6
        '
        'EmailBox
        '
        Me.EmailBox.Location = New System.Drawing.Point(103, 224)
        Me.EmailBox.MaxLength = 50
        Me.EmailBox.Name = "txtOperatorEmailAddress"
        Me.EmailBox.Size = New System.Drawing.Size(177, 20)
        Me.EmailBox.TabIndex = 7
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Location = New System.Drawing.Point(21, 227)
        Me.EmailLabel.Name = "lblOperatorEmailAddress"
        Me.EmailLabel.Size = New System.Drawing.Size(76, 13)
        Me.EmailLabel.TabIndex = 0
        Me.EmailLabel.Text = "Email Address:"
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(27, 23)
        Me.InfoLabel.Name = "lblOperatorInfo"
        Me.InfoLabel.Size = New System.Drawing.Size(177, 13)
        Me.InfoLabel.TabIndex = 0
        Me.InfoLabel.Text = "Please enter your information below:"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(295, 349)
        Me.SaveButton.Name = "btnOperatorInforSave"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 9
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(376, 349)
        Me.CancelButton.Name = "btnOperatorInfoCancel"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'StateLabel
        '
        Me.StateLabel.AutoSize = True
        Me.StateLabel.Location = New System.Drawing.Point(62, 145)
        Me.StateLabel.Name = "lblOperatorState"
        Me.StateLabel.Size = New System.Drawing.Size(35, 13)
        Me.StateLabel.TabIndex = 0
        Me.StateLabel.Text = "State:"
        '
        'StateBox
        '
        Me.StateBox.Location = New System.Drawing.Point(103, 142)
        Me.StateBox.Name = "txtOperatorState"
        Me.StateBox.Size = New System.Drawing.Size(177, 20)
        Me.StateBox.TabIndex = 4
        '
        'CountyLabel
        '
        Me.CountyLabel.AutoSize = True
        Me.CountyLabel.Location = New System.Drawing.Point(54, 175)
        Me.CountyLabel.Name = "lblOperatorCounty"
        Me.CountyLabel.Size = New System.Drawing.Size(43, 13)
        Me.CountyLabel.TabIndex = 0
        Me.CountyLabel.Text = "County:"
        '
        'CountyBox
        '
        Me.CountyBox.Location = New System.Drawing.Point(103, 172)
        Me.CountyBox.Name = "txtOperatorCounty"
        Me.CountyBox.Size = New System.Drawing.Size(177, 20)
        Me.CountyBox.TabIndex = 5
        '
        'WebLabel
        '
        Me.WebLabel.AutoSize = True
        Me.WebLabel.Location = New System.Drawing.Point(23, 253)
        Me.WebLabel.Name = "lblOperatorWebAddress"
        Me.WebLabel.Size = New System.Drawing.Size(74, 13)
        Me.WebLabel.TabIndex = 0
        Me.WebLabel.Text = "Web Address:"
        '
        'WebBox
        '
        Me.WebBox.Location = New System.Drawing.Point(103, 250)
        Me.WebBox.Name = "txtOperatorWebAddress"
        Me.WebBox.Size = New System.Drawing.Size(177, 20)
        Me.WebBox.TabIndex = 8
        '
        'lblIOTA
        '
        Me.lblIOTA.AutoSize = True
        Me.lblIOTA.Location = New System.Drawing.Point(310, 58)
        Me.lblIOTA.Name = "lblIOTA"
        Me.lblIOTA.Size = New System.Drawing.Size(35, 13)
        Me.lblIOTA.TabIndex = 11
        Me.lblIOTA.Text = "IOTA:"
        '
        'lblCQZ
        '
        Me.lblCQZ.AutoSize = True
        Me.lblCQZ.Location = New System.Drawing.Point(313, 87)
        Me.lblCQZ.Name = "lblCQZ"
        Me.lblCQZ.Size = New System.Drawing.Size(32, 13)
        Me.lblCQZ.TabIndex = 12
        Me.lblCQZ.Text = "CQZ:"
        '
        'lblITUZ
        '
        Me.lblITUZ.AutoSize = True
        Me.lblITUZ.Location = New System.Drawing.Point(310, 117)
        Me.lblITUZ.Name = "lblITUZ"
        Me.lblITUZ.Size = New System.Drawing.Size(35, 13)
        Me.lblITUZ.TabIndex = 13
        Me.lblITUZ.Text = "ITUZ:"
        '
        'lblQSL_VIA
        '
        Me.lblQSL_VIA.AutoSize = True
        Me.lblQSL_VIA.Location = New System.Drawing.Point(296, 145)
        Me.lblQSL_VIA.Name = "lblQSL_VIA"
        Me.lblQSL_VIA.Size = New System.Drawing.Size(49, 13)
        Me.lblQSL_VIA.TabIndex = 14
        Me.lblQSL_VIA.Text = "QSL Via:"
        '
        'lblEPC
        '
        Me.lblEPC.AutoSize = True
        Me.lblEPC.Location = New System.Drawing.Point(300, 175)
        Me.lblEPC.Name = "lblEPC"
        Me.lblEPC.Size = New System.Drawing.Size(45, 13)
        Me.lblEPC.TabIndex = 15
        Me.lblEPC.Text = "EPC Nr:"
        '
        'lblTenX
        '
        Me.lblTenX.AutoSize = True
        Me.lblTenX.Location = New System.Drawing.Point(295, 201)
        Me.lblTenX.Name = "lblTenX"
        Me.lblTenX.Size = New System.Drawing.Size(50, 13)
        Me.lblTenX.TabIndex = 16
        Me.lblTenX.Text = "TenX Nr:"
        '
        'txtIOTA
        '
        Me.txtIOTA.Location = New System.Drawing.Point(351, 55)
        Me.txtIOTA.MaxLength = 10
        Me.txtIOTA.Name = "txtIOTA"
        Me.txtIOTA.Size = New System.Drawing.Size(69, 20)
        Me.txtIOTA.TabIndex = 17
        '
        'txtCQZ
        '
        Me.txtCQZ.Location = New System.Drawing.Point(351, 84)
        Me.txtCQZ.MaxLength = 2
        Me.txtCQZ.Name = "txtCQZ"
        Me.txtCQZ.Size = New System.Drawing.Size(23, 20)
        Me.txtCQZ.TabIndex = 18
        '
        'txtITUZ
        '
        Me.txtITUZ.Location = New System.Drawing.Point(351, 114)
        Me.txtITUZ.MaxLength = 3
        Me.txtITUZ.Name = "txtITUZ"
        Me.txtITUZ.Size = New System.Drawing.Size(25, 20)
        Me.txtITUZ.TabIndex = 19
        '
        'txtQSL_VIA
        '
        Me.txtQSL_VIA.Location = New System.Drawing.Point(351, 142)
        Me.txtQSL_VIA.MaxLength = 50
        Me.txtQSL_VIA.Name = "txtQSL_VIA"
        Me.txtQSL_VIA.Size = New System.Drawing.Size(100, 20)
        Me.txtQSL_VIA.TabIndex = 20
        '
        'txtEPC
        '
        Me.txtEPC.Location = New System.Drawing.Point(351, 172)
        Me.txtEPC.MaxLength = 50
        Me.txtEPC.Name = "txtEPC"
        Me.txtEPC.Size = New System.Drawing.Size(100, 20)
        Me.txtEPC.TabIndex = 21
        '
        'txtTenX
        '
        Me.txtTenX.Location = New System.Drawing.Point(351, 198)
        Me.txtTenX.MaxLength = 50
        Me.txtTenX.Name = "txtTenX"
        Me.txtTenX.Size = New System.Drawing.Size(100, 20)
        Me.txtTenX.TabIndex = 22
        '
        'lblQRZUserName
        '
        Me.lblQRZUserName.AutoSize = True
        Me.lblQRZUserName.Location = New System.Drawing.Point(6, 29)
        Me.lblQRZUserName.Name = "lblQRZUserName"
        Me.lblQRZUserName.Size = New System.Drawing.Size(58, 13)
        Me.lblQRZUserName.TabIndex = 23
        Me.lblQRZUserName.Text = "Username:"
        '
        'gbQRZInfo
        '
        Me.gbQRZInfo.Controls.Add(Me.cbQRZXML)
        Me.gbQRZInfo.Controls.Add(Me.txtQRZPassword)
        Me.gbQRZInfo.Controls.Add(Me.txtQRZUserName)
        Me.gbQRZInfo.Controls.Add(Me.lblQRZPassword)
        Me.gbQRZInfo.Controls.Add(Me.lblQRZUserName)
        Me.gbQRZInfo.Location = New System.Drawing.Point(26, 276)
        Me.gbQRZInfo.Name = "gbQRZInfo"
        Me.gbQRZInfo.Size = New System.Drawing.Size(425, 60)
        Me.gbQRZInfo.TabIndex = 24
        Me.gbQRZInfo.TabStop = False
        Me.gbQRZInfo.Text = "QRZ.com Account Information"
        '
        'cbQRZXML
        '
        Me.cbQRZXML.AutoSize = True
        Me.cbQRZXML.Checked = True
        Me.cbQRZXML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbQRZXML.Location = New System.Drawing.Point(318, 28)
        Me.cbQRZXML.Name = "cbQRZXML"
        Me.cbQRZXML.Size = New System.Drawing.Size(101, 17)
        Me.cbQRZXML.TabIndex = 27
        Me.cbQRZXML.Text = "XML Subscriber"
        Me.cbQRZXML.UseVisualStyleBackColor = True
        Me.cbQRZXML.Visible = False
        '
        'txtQRZPassword
        '
        Me.txtQRZPassword.Location = New System.Drawing.Point(222, 26)
        Me.txtQRZPassword.Name = "txtQRZPassword"
        Me.txtQRZPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtQRZPassword.Size = New System.Drawing.Size(84, 20)
        Me.txtQRZPassword.TabIndex = 26
        '
        'txtQRZUserName
        '
        Me.txtQRZUserName.Location = New System.Drawing.Point(70, 26)
        Me.txtQRZUserName.Name = "txtQRZUserName"
        Me.txtQRZUserName.Size = New System.Drawing.Size(84, 20)
        Me.txtQRZUserName.TabIndex = 25
        '
        'lblQRZPassword
        '
        Me.lblQRZPassword.AutoSize = True
        Me.lblQRZPassword.Location = New System.Drawing.Point(160, 29)
        Me.lblQRZPassword.Name = "lblQRZPassword"
        Me.lblQRZPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblQRZPassword.TabIndex = 24
        Me.lblQRZPassword.Text = "Password:"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.rbKilometers)
        Me.groupBox1.Controls.Add(Me.rbMiles)
        Me.groupBox1.Location = New System.Drawing.Point(303, 224)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(148, 46)
        Me.groupBox1.TabIndex = 25
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Units"
        '
        'rbKilometers
        '
        Me.rbKilometers.AutoSize = True
        Me.rbKilometers.Location = New System.Drawing.Point(70, 20)
        Me.rbKilometers.Name = "rbKilometers"
        Me.rbKilometers.Size = New System.Drawing.Size(72, 17)
        Me.rbKilometers.TabIndex = 1
        Me.rbKilometers.Text = "kilometers"
        Me.rbKilometers.UseVisualStyleBackColor = True
        '
        'rbMiles
        '
        Me.rbMiles.AutoSize = True
        Me.rbMiles.Checked = True
        Me.rbMiles.Location = New System.Drawing.Point(13, 20)
        Me.rbMiles.Name = "rbMiles"
        Me.rbMiles.Size = New System.Drawing.Size(48, 17)
        Me.rbMiles.TabIndex = 0
        Me.rbMiles.TabStop = True
        Me.rbMiles.Text = "miles"
        Me.rbMiles.UseVisualStyleBackColor = True
        '
        'OperatorInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 384)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.gbQRZInfo)
        Me.Controls.Add(Me.txtTenX)
        Me.Controls.Add(Me.txtEPC)
        Me.Controls.Add(Me.txtQSL_VIA)
        Me.Controls.Add(Me.txtITUZ)
        Me.Controls.Add(Me.txtCQZ)
        Me.Controls.Add(Me.txtIOTA)
        Me.Controls.Add(Me.lblTenX)
        Me.Controls.Add(Me.lblEPC)
        Me.Controls.Add(Me.lblQSL_VIA)
        Me.Controls.Add(Me.lblITUZ)
        Me.Controls.Add(Me.lblCQZ)
        Me.Controls.Add(Me.lblIOTA)
        Me.Controls.Add(Me.WebBox)
        Me.Controls.Add(Me.WebLabel)
        Me.Controls.Add(Me.CountyBox)
        Me.Controls.Add(Me.CountyLabel)
        Me.Controls.Add(Me.StateBox)
        Me.Controls.Add(Me.StateLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.EmailBox)
        Me.Controls.Add(Me.GridBox)
        Me.Controls.Add(Me.CityBox)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.CallsignBox)
        Me.Controls.Add(Me.GridLabel)
        Me.Controls.Add(Me.CityLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.CallsignLabel)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOperator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Operator Information"
        Me.gbQRZInfo.ResumeLayout(False)
        Me.gbQRZInfo.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CallsignLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents GridLabel As System.Windows.Forms.Label
    Friend WithEvents CallsignBox As System.Windows.Forms.TextBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents CityBox As System.Windows.Forms.TextBox
    Friend WithEvents GridBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents StateLabel As System.Windows.Forms.Label
    Friend WithEvents StateBox As System.Windows.Forms.TextBox
    Friend WithEvents CountyLabel As System.Windows.Forms.Label
    Friend WithEvents CountyBox As System.Windows.Forms.TextBox
    Friend WithEvents WebLabel As System.Windows.Forms.Label
    Friend WithEvents WebBox As System.Windows.Forms.TextBox
    Private lblIOTA As System.Windows.Forms.Label
    Private lblCQZ As System.Windows.Forms.Label
    Private lblITUZ As System.Windows.Forms.Label
    Private lblQSL_VIA As System.Windows.Forms.Label
    Private lblEPC As System.Windows.Forms.Label
    Private lblTenX As System.Windows.Forms.Label
    Private txtIOTA As System.Windows.Forms.TextBox
    Private txtCQZ As System.Windows.Forms.TextBox
    Private txtITUZ As System.Windows.Forms.TextBox
    Private txtQSL_VIA As System.Windows.Forms.TextBox
    Private txtEPC As System.Windows.Forms.TextBox
    Private txtTenX As System.Windows.Forms.TextBox
    Private lblQRZUserName As System.Windows.Forms.Label
    Private gbQRZInfo As System.Windows.Forms.GroupBox
    Private txtQRZUserName As System.Windows.Forms.TextBox
    Private lblQRZPassword As System.Windows.Forms.Label
    Private txtQRZPassword As System.Windows.Forms.TextBox
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private rbKilometers As System.Windows.Forms.RadioButton
    Private rbMiles As System.Windows.Forms.RadioButton
    Private cbQRZXML As System.Windows.Forms.CheckBox
End Class
