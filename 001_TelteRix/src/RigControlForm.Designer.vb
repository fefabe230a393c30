<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RigControlForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RigControlForm))
        Me._saveButton = New System.Windows.Forms.Button()
        Me._cancelButton = New System.Windows.Forms.Button()
        Me._communicationGroup = New System.Windows.Forms.GroupBox()
        Me._rtsHandshakeLabel = New System.Windows.Forms.Label()
        Me._rtsHandshakeCheck = New System.Windows.Forms.CheckBox()
        Me._dtrHighLabel = New System.Windows.Forms.Label()
        Me._rtsHighLabel = New System.Windows.Forms.Label()
        Me._parityCombo = New System.Windows.Forms.ComboBox()
        Me._parityLabel = New System.Windows.Forms.Label()
        Me._rtsHighCheck = New System.Windows.Forms.CheckBox()
        Me._dtrHighCheck = New System.Windows.Forms.CheckBox()
        Me._stopBitsCombo = New System.Windows.Forms.ComboBox()
        Me._stopBitsLabel = New System.Windows.Forms.Label()
        Me._dataBitsCombo = New System.Windows.Forms.ComboBox()
        Me._dataBitsLabel = New System.Windows.Forms.Label()
        Me._baudRateLabel = New System.Windows.Forms.Label()
        Me._baudRateCombo = New System.Windows.Forms.ComboBox()
        Me._serialPortLabel = New System.Windows.Forms.Label()
        Me._serialPortCombo = New System.Windows.Forms.ComboBox()
        Me._radioGroup = New System.Windows.Forms.GroupBox()
        Me._intervalCombo = New System.Windows.Forms.ComboBox()
        Me._radioTypeLabel = New System.Windows.Forms.Label()
        Me._radioTypeCombo = New System.Windows.Forms.ComboBox()
        Me._icomAddressLabel = New System.Windows.Forms.Label()
        Me._icomAddressText = New System.Windows.Forms.TextBox()
        Me._pollIntervalLabel = New System.Windows.Forms.Label()
        Me._pttCatCheck = New System.Windows.Forms.CheckBox()
        Me._pttCatLabel = New System.Windows.Forms.Label()
        Me._ultraNarrowText = New System.Windows.Forms.TextBox()
        Me._ultraNarrowLabel = New System.Windows.Forms.Label()
        Me._narrowLabel = New System.Windows.Forms.Label()
        Me._narrowText = New System.Windows.Forms.TextBox()
        Me._wideLabel = New System.Windows.Forms.Label()
        Me._wideText = New System.Windows.Forms.TextBox()
        Me._rttyLabel = New System.Windows.Forms.Label()
        Me._rttyText = New System.Windows.Forms.TextBox()
        Me._ultraNarrowHzLabel = New System.Windows.Forms.Label()
        Me._passbandGroup = New System.Windows.Forms.GroupBox()
        Me._rttyHzLabel = New System.Windows.Forms.Label()
        Me._wideHzLabel = New System.Windows.Forms.Label()
        Me._narrowHzLabel = New System.Windows.Forms.Label()
        Me._pttOnDtrCheck = New System.Windows.Forms.CheckBox()
        Me._pttOnRtsCheck = New System.Windows.Forms.CheckBox()
        Me._pttCatGroup = New System.Windows.Forms.GroupBox()
        Me._communicationGroup.SuspendLayout()
        Me._radioGroup.SuspendLayout()
        Me._passbandGroup.SuspendLayout()
        Me._pttCatGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        '_saveButton
        '
        Me._saveButton.Location = New System.Drawing.Point(177, 404)
        Me._saveButton.Name = "btnSave"
        Me._saveButton.Size = New System.Drawing.Size(75, 23)
        Me._saveButton.TabIndex = 15
        Me._saveButton.Text = "Save"
        Me._saveButton.UseVisualStyleBackColor = True
        AddHandler Me._saveButton.Click, AddressOf Me.save
        '
        '_cancelButton
        '
        Me._cancelButton.Location = New System.Drawing.Point(255, 404)
        Me._cancelButton.Name = "btnCancel"
        Me._cancelButton.Size = New System.Drawing.Size(75, 23)
        Me._cancelButton.TabIndex = 16
        Me._cancelButton.Text = "Cancel"
        Me._cancelButton.UseVisualStyleBackColor = True
        AddHandler Me._cancelButton.Click, AddressOf Me.cancel
        '
        '_communicationGroup
        '
        Me._communicationGroup.Controls.Add(Me._rtsHandshakeLabel)
        Me._communicationGroup.Controls.Add(Me._rtsHandshakeCheck)
        Me._communicationGroup.Controls.Add(Me._dtrHighLabel)
        Me._communicationGroup.Controls.Add(Me._rtsHighLabel)
        Me._communicationGroup.Controls.Add(Me._parityCombo)
        Me._communicationGroup.Controls.Add(Me._parityLabel)
        Me._communicationGroup.Controls.Add(Me._rtsHighCheck)
        Me._communicationGroup.Controls.Add(Me._dtrHighCheck)
        Me._communicationGroup.Controls.Add(Me._stopBitsCombo)
        Me._communicationGroup.Controls.Add(Me._stopBitsLabel)
        Me._communicationGroup.Controls.Add(Me._dataBitsCombo)
        Me._communicationGroup.Controls.Add(Me._dataBitsLabel)
        Me._communicationGroup.Controls.Add(Me._baudRateLabel)
        Me._communicationGroup.Controls.Add(Me._baudRateCombo)
        Me._communicationGroup.Controls.Add(Me._serialPortLabel)
        Me._communicationGroup.Controls.Add(Me._serialPortCombo)
        Me._communicationGroup.Location = New System.Drawing.Point(12, 12)
        Me._communicationGroup.Name = "GroupBox1"
        Me._communicationGroup.Size = New System.Drawing.Size(318, 132)
        Me._communicationGroup.TabIndex = 25
        Me._communicationGroup.TabStop = False
        Me._communicationGroup.Text = "Communication"
        '
        '_rtsHandshakeLabel
        '
        Me._rtsHandshakeLabel.AutoSize = True
        Me._rtsHandshakeLabel.Enabled = False
        Me._rtsHandshakeLabel.Location = New System.Drawing.Point(95, 112)
        Me._rtsHandshakeLabel.Name = "lblSetRTSHand"
        Me._rtsHandshakeLabel.Size = New System.Drawing.Size(90, 13)
        Me._rtsHandshakeLabel.TabIndex = 36
        Me._rtsHandshakeLabel.Text = "RTS Handshake:"
        '
        '_rtsHandshakeCheck
        '
        Me._rtsHandshakeCheck.AutoSize = True
        Me._rtsHandshakeCheck.Enabled = False
        Me._rtsHandshakeCheck.Location = New System.Drawing.Point(191, 112)
        Me._rtsHandshakeCheck.Name = "cbSetRTSHand"
        Me._rtsHandshakeCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._rtsHandshakeCheck.Size = New System.Drawing.Size(15, 14)
        Me._rtsHandshakeCheck.TabIndex = 7
        Me._rtsHandshakeCheck.UseVisualStyleBackColor = True
        AddHandler Me._rtsHandshakeCheck.CheckedChanged, AddressOf Me.rtshand_changed
        '
        '_dtrHighLabel
        '
        Me._dtrHighLabel.AutoSize = True
        Me._dtrHighLabel.Location = New System.Drawing.Point(11, 88)
        Me._dtrHighLabel.Name = "lblSetDTRHigh"
        Me._dtrHighLabel.Size = New System.Drawing.Size(75, 13)
        Me._dtrHighLabel.TabIndex = 35
        Me._dtrHighLabel.Text = "Set DTR high:"
        '
        '_rtsHighLabel
        '
        Me._rtsHighLabel.AutoSize = True
        Me._rtsHighLabel.Location = New System.Drawing.Point(111, 88)
        Me._rtsHighLabel.Name = "lblSetRSTHigh"
        Me._rtsHighLabel.Size = New System.Drawing.Size(74, 13)
        Me._rtsHighLabel.TabIndex = 34
        Me._rtsHighLabel.Text = "Set RTS high:"
        '
        '_parityCombo
        '
        Me._parityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._parityCombo.FormattingEnabled = True
        Me._parityCombo.Items.AddRange(New Object() {"None", "Even", "Mark", "Odd", "Space"})
        Me._parityCombo.Location = New System.Drawing.Point(252, 85)
        Me._parityCombo.Name = "cmbParity"
        Me._parityCombo.Size = New System.Drawing.Size(59, 21)
        Me._parityCombo.TabIndex = 7
        '
        '_parityLabel
        '
        Me._parityLabel.AutoSize = True
        Me._parityLabel.Location = New System.Drawing.Point(210, 88)
        Me._parityLabel.Name = "lblParity"
        Me._parityLabel.Size = New System.Drawing.Size(36, 13)
        Me._parityLabel.TabIndex = 32
        Me._parityLabel.Text = "Parity:"
        '
        '_rtsHighCheck
        '
        Me._rtsHighCheck.AutoSize = True
        Me._rtsHighCheck.Location = New System.Drawing.Point(191, 88)
        Me._rtsHighCheck.Name = "cbSetRTSHigh"
        Me._rtsHighCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._rtsHighCheck.Size = New System.Drawing.Size(15, 14)
        Me._rtsHighCheck.TabIndex = 6
        Me._rtsHighCheck.UseVisualStyleBackColor = True
        AddHandler Me._rtsHighCheck.CheckedChanged, AddressOf Me.rtshigh_changed
        '
        '_dtrHighCheck
        '
        Me._dtrHighCheck.AutoSize = True
        Me._dtrHighCheck.Location = New System.Drawing.Point(90, 88)
        Me._dtrHighCheck.Name = "cbSetDTRHigh"
        Me._dtrHighCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._dtrHighCheck.Size = New System.Drawing.Size(15, 14)
        Me._dtrHighCheck.TabIndex = 5
        Me._dtrHighCheck.UseVisualStyleBackColor = True
        AddHandler Me._dtrHighCheck.CheckedChanged, AddressOf Me.dtrhigh_changed
        '
        '_stopBitsCombo
        '
        Me._stopBitsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._stopBitsCombo.FormattingEnabled = True
        Me._stopBitsCombo.Items.AddRange(New Object() {"1", "2"})
        Me._stopBitsCombo.Location = New System.Drawing.Point(268, 52)
        Me._stopBitsCombo.Name = "cmbStopBits"
        Me._stopBitsCombo.Size = New System.Drawing.Size(43, 21)
        Me._stopBitsCombo.TabIndex = 4
        '
        '_stopBitsLabel
        '
        Me._stopBitsLabel.AutoSize = True
        Me._stopBitsLabel.Location = New System.Drawing.Point(210, 55)
        Me._stopBitsLabel.Name = "lblStopBits"
        Me._stopBitsLabel.Size = New System.Drawing.Size(51, 13)
        Me._stopBitsLabel.TabIndex = 28
        Me._stopBitsLabel.Text = "Stop bits:"
        '
        '_dataBitsCombo
        '
        Me._dataBitsCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._dataBitsCombo.FormattingEnabled = True
        Me._dataBitsCombo.Items.AddRange(New Object() {"5", "6", "7", "8"})
        Me._dataBitsCombo.Location = New System.Drawing.Point(269, 19)
        Me._dataBitsCombo.Name = "cmbDataBits"
        Me._dataBitsCombo.Size = New System.Drawing.Size(42, 21)
        Me._dataBitsCombo.TabIndex = 2
        '
        '_dataBitsLabel
        '
        Me._dataBitsLabel.AutoSize = True
        Me._dataBitsLabel.Location = New System.Drawing.Point(210, 22)
        Me._dataBitsLabel.Name = "lblDataBits"
        Me._dataBitsLabel.Size = New System.Drawing.Size(52, 13)
        Me._dataBitsLabel.TabIndex = 26
        Me._dataBitsLabel.Text = "Data bits:"
        '
        '_baudRateLabel
        '
        Me._baudRateLabel.AutoSize = True
        Me._baudRateLabel.Location = New System.Drawing.Point(11, 57)
        Me._baudRateLabel.Name = "lblBaudRate"
        Me._baudRateLabel.Size = New System.Drawing.Size(53, 13)
        Me._baudRateLabel.TabIndex = 25
        Me._baudRateLabel.Text = "Baudrate:"
        '
        '_baudRateCombo
        '
        Me._baudRateCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._baudRateCombo.FormattingEnabled = True
        Me._baudRateCombo.Items.AddRange(New Object() {"300", "600", "1200", "2400", "4800", "9600", "14400", "19200", "28800", "38400", "56000", "57600", "115200"})
        Me._baudRateCombo.Location = New System.Drawing.Point(74, 54)
        Me._baudRateCombo.Name = "cmbBaudRate"
        Me._baudRateCombo.Size = New System.Drawing.Size(121, 21)
        Me._baudRateCombo.TabIndex = 3
        '
        '_serialPortLabel
        '
        Me._serialPortLabel.AutoSize = True
        Me._serialPortLabel.Location = New System.Drawing.Point(11, 23)
        Me._serialPortLabel.Name = "lblSerialPort"
        Me._serialPortLabel.Size = New System.Drawing.Size(57, 13)
        Me._serialPortLabel.TabIndex = 23
        Me._serialPortLabel.Text = "Serial port:"
        '
        '_serialPortCombo
        '
        Me._serialPortCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._serialPortCombo.FormattingEnabled = True
        Me._serialPortCombo.Location = New System.Drawing.Point(74, 20)
        Me._serialPortCombo.Name = "cmbSerialPort"
        Me._serialPortCombo.Size = New System.Drawing.Size(121, 21)
        Me._serialPortCombo.TabIndex = 1
        AddHandler Me._serialPortCombo.SelectedIndexChanged, AddressOf Me.serialport_changed
        '
        '_radioGroup
        '
        Me._radioGroup.Controls.Add(Me._intervalCombo)
        Me._radioGroup.Controls.Add(Me._radioTypeLabel)
        Me._radioGroup.Controls.Add(Me._radioTypeCombo)
        Me._radioGroup.Controls.Add(Me._icomAddressLabel)
        Me._radioGroup.Controls.Add(Me._icomAddressText)
        Me._radioGroup.Controls.Add(Me._pollIntervalLabel)
        Me._radioGroup.Location = New System.Drawing.Point(12, 150)
        Me._radioGroup.Name = "GroupBox2"
        Me._radioGroup.Size = New System.Drawing.Size(318, 74)
        Me._radioGroup.TabIndex = 26
        Me._radioGroup.TabStop = False
        Me._radioGroup.Text = "Radio"
        '
        '_intervalCombo
        '
        Me._intervalCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._intervalCombo.FormattingEnabled = True
        Me._intervalCombo.Items.AddRange(New Object() {"100", "150", "200", "250", "300", "350", "400", "450", "500", "600", "700", "800", "900", "1000", "1250", "1500", "1750", "2000", "2250", "2500", "2750", "3000", "3500", "4000", "4500", "5000", "8000"})
        Me._intervalCombo.Location = New System.Drawing.Point(260, 19)
        Me._intervalCombo.Name = "cmbInterval"
        Me._intervalCombo.Size = New System.Drawing.Size(51, 21)
        Me._intervalCombo.TabIndex = 9
        '
        '_radioTypeLabel
        '
        Me._radioTypeLabel.AutoSize = True
        Me._radioTypeLabel.Location = New System.Drawing.Point(11, 22)
        Me._radioTypeLabel.Name = "lblRadioType"
        Me._radioTypeLabel.Size = New System.Drawing.Size(38, 13)
        Me._radioTypeLabel.TabIndex = 29
        Me._radioTypeLabel.Text = "Radio:"
        '
        '_radioTypeCombo
        '
        Me._radioTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._radioTypeCombo.FormattingEnabled = True
        Me._radioTypeCombo.Items.AddRange(New Object() {"Elecraft K2", "Elecraft K3", "Elecraft KX3", "Icom", "IC-271", "IC-275", "IC-375", "IC-471", "IC-475", "IC-575", "IC-7000", "IC-703", "IC-705", "IC-706", "IC-706MkII", "IC-706MkIIG", "IC-707", "IC-7100", "IC-718", "IC-7200", "IC-725", "IC-726", "IC-728", "IC-729", "IC-7300", "IC-735", "IC-736", "IC-737", "IC-738", "IC-7400", "IC-7410", "IC-746Pro", "IC-746", "IC-751A", "IC-756", "IC-756Pro", "IC-756ProII", "IC-756ProIII", "IC-7600", "IC-761", "IC-7610", "IC-765", "IC-775", "IC-7700", "IC-78", "IC-7800", "IC-781", "IC-7851", "IC-820", "IC-821", "IC-9100", "IC-910", "IC-970", "IC-9700", "IC-1271", "IC-1275", "IC-R10", "IC-R20", "IC-R71", "IC-R72", "IC-R75", "IC-R7000", "IC-R7100", "IC-R8500", "IC-R9000", "IC-R9500", "FLEX-1500", "FLEX-3000", "FLEX-5000A", "FLEX-5000C", "FLEX-6300", "FLEX-6500", "FLEX-6700", "FT-100", "FT-450", "FT-747", "FT-817", "FT-840", "FT-847", "FT-857", "FT-890", "FT-891", "FT-897", "FT-920", "FT-950", "FT-991", "FT-1000D", "FT-1000MP", "FT-2000", "FTdx1200", "FTdx3000", "FTdx5000", "FTdx9000", "Kenwood", "TS-590(S)(SG)", "TS-990", "TS-2000", "TenTec Eagle", "TenTec Jupiter", "TenTec Orion", "TenTec Omni VII"})
        Me._radioTypeCombo.Location = New System.Drawing.Point(55, 19)
        Me._radioTypeCombo.Name = "cmbRadioType"
        Me._radioTypeCombo.Size = New System.Drawing.Size(107, 21)
        Me._radioTypeCombo.TabIndex = 8
        AddHandler Me._radioTypeCombo.SelectedIndexChanged, AddressOf Me.radiotype_changed
        '
        '_icomAddressLabel
        '
        Me._icomAddressLabel.AutoSize = True
        Me._icomAddressLabel.Location = New System.Drawing.Point(11, 48)
        Me._icomAddressLabel.Name = "lblIcomAddress"
        Me._icomAddressLabel.Size = New System.Drawing.Size(99, 13)
        Me._icomAddressLabel.TabIndex = 27
        Me._icomAddressLabel.Text = "Icom address (hex):"
        '
        '_icomAddressText
        '
        Me._icomAddressText.Location = New System.Drawing.Point(133, 45)
        Me._icomAddressText.MaxLength = 2
        Me._icomAddressText.Name = "txtIcomAddress"
        Me._icomAddressText.Size = New System.Drawing.Size(29, 20)
        Me._icomAddressText.TabIndex = 10
        '
        '_pollIntervalLabel
        '
        Me._pollIntervalLabel.AutoSize = True
        Me._pollIntervalLabel.Location = New System.Drawing.Point(168, 22)
        Me._pollIntervalLabel.Name = "lblPollingInterval"
        Me._pollIntervalLabel.Size = New System.Drawing.Size(86, 13)
        Me._pollIntervalLabel.TabIndex = 25
        Me._pollIntervalLabel.Text = "Poll interval (ms):"
        '
        '_pttCatCheck
        '
        Me._pttCatCheck.AutoSize = True
        Me._pttCatCheck.Enabled = False
        Me._pttCatCheck.Location = New System.Drawing.Point(139, 25)
        Me._pttCatCheck.Name = "ckbPTTCAT"
        Me._pttCatCheck.Size = New System.Drawing.Size(15, 14)
        Me._pttCatCheck.TabIndex = 31
        Me._pttCatCheck.UseVisualStyleBackColor = True
        '
        '_pttCatLabel
        '
        Me._pttCatLabel.AutoSize = True
        Me._pttCatLabel.Enabled = False
        Me._pttCatLabel.Location = New System.Drawing.Point(10, 25)
        Me._pttCatLabel.Name = "lblPTTCAT"
        Me._pttCatLabel.Size = New System.Drawing.Size(123, 13)
        Me._pttCatLabel.TabIndex = 30
        Me._pttCatLabel.Text = "PTT by CAT commands:"
        '
        '_ultraNarrowText
        '
        Me._ultraNarrowText.Location = New System.Drawing.Point(84, 22)
        Me._ultraNarrowText.Name = "txtUltraNarrow"
        Me._ultraNarrowText.Size = New System.Drawing.Size(38, 20)
        Me._ultraNarrowText.TabIndex = 11
        Me._ultraNarrowText.Text = "1500"
        '
        '_ultraNarrowLabel
        '
        Me._ultraNarrowLabel.AutoSize = True
        Me._ultraNarrowLabel.Location = New System.Drawing.Point(11, 25)
        Me._ultraNarrowLabel.Name = "lblUltraNarrow"
        Me._ultraNarrowLabel.Size = New System.Drawing.Size(67, 13)
        Me._ultraNarrowLabel.TabIndex = 1
        Me._ultraNarrowLabel.Text = "Ultra narrow:"
        '
        '_narrowLabel
        '
        Me._narrowLabel.AutoSize = True
        Me._narrowLabel.Location = New System.Drawing.Point(34, 52)
        Me._narrowLabel.Name = "lblNarrow"
        Me._narrowLabel.Size = New System.Drawing.Size(44, 13)
        Me._narrowLabel.TabIndex = 2
        Me._narrowLabel.Text = "Narrow:"
        '
        '_narrowText
        '
        Me._narrowText.Location = New System.Drawing.Point(84, 49)
        Me._narrowText.Name = "txtNarrow"
        Me._narrowText.Size = New System.Drawing.Size(38, 20)
        Me._narrowText.TabIndex = 13
        Me._narrowText.Text = "1500"
        '
        '_wideLabel
        '
        Me._wideLabel.AutoSize = True
        Me._wideLabel.Location = New System.Drawing.Point(162, 25)
        Me._wideLabel.Name = "lblWide"
        Me._wideLabel.Size = New System.Drawing.Size(35, 13)
        Me._wideLabel.TabIndex = 4
        Me._wideLabel.Text = "Wide:"
        '
        '_wideText
        '
        Me._wideText.Location = New System.Drawing.Point(202, 22)
        Me._wideText.Name = "txtWide"
        Me._wideText.Size = New System.Drawing.Size(38, 20)
        Me._wideText.TabIndex = 12
        Me._wideText.Text = "1500"
        '
        '_rttyLabel
        '
        Me._rttyLabel.AutoSize = True
        Me._rttyLabel.Location = New System.Drawing.Point(158, 52)
        Me._rttyLabel.Name = "lblRTTY"
        Me._rttyLabel.Size = New System.Drawing.Size(39, 13)
        Me._rttyLabel.TabIndex = 6
        Me._rttyLabel.Text = "RTTY:"
        Me._rttyLabel.Visible = False
        '
        '_rttyText
        '
        Me._rttyText.Location = New System.Drawing.Point(202, 49)
        Me._rttyText.Name = "txtRTTY"
        Me._rttyText.Size = New System.Drawing.Size(38, 20)
        Me._rttyText.TabIndex = 14
        Me._rttyText.Text = "1500"
        Me._rttyText.Visible = False
        '
        '_ultraNarrowHzLabel
        '
        Me._ultraNarrowHzLabel.AutoSize = True
        Me._ultraNarrowHzLabel.Location = New System.Drawing.Point(128, 25)
        Me._ultraNarrowHzLabel.Name = "lblUltraNarrowHz"
        Me._ultraNarrowHzLabel.Size = New System.Drawing.Size(20, 13)
        Me._ultraNarrowHzLabel.TabIndex = 8
        Me._ultraNarrowHzLabel.Text = "Hz"
        '
        '_passbandGroup
        '
        Me._passbandGroup.Controls.Add(Me._rttyHzLabel)
        Me._passbandGroup.Controls.Add(Me._wideHzLabel)
        Me._passbandGroup.Controls.Add(Me._narrowHzLabel)
        Me._passbandGroup.Controls.Add(Me._ultraNarrowHzLabel)
        Me._passbandGroup.Controls.Add(Me._rttyText)
        Me._passbandGroup.Controls.Add(Me._rttyLabel)
        Me._passbandGroup.Controls.Add(Me._wideText)
        Me._passbandGroup.Controls.Add(Me._wideLabel)
        Me._passbandGroup.Controls.Add(Me._narrowText)
        Me._passbandGroup.Controls.Add(Me._narrowLabel)
        Me._passbandGroup.Controls.Add(Me._ultraNarrowLabel)
        Me._passbandGroup.Controls.Add(Me._ultraNarrowText)
        Me._passbandGroup.Location = New System.Drawing.Point(12, 309)
        Me._passbandGroup.Name = "GroupBox3"
        Me._passbandGroup.Size = New System.Drawing.Size(318, 78)
        Me._passbandGroup.TabIndex = 27
        Me._passbandGroup.TabStop = False
        Me._passbandGroup.Text = "Center Passband"
        '
        '_rttyHzLabel
        '
        Me._rttyHzLabel.AutoSize = True
        Me._rttyHzLabel.Location = New System.Drawing.Point(246, 52)
        Me._rttyHzLabel.Name = "lblRTTYHz"
        Me._rttyHzLabel.Size = New System.Drawing.Size(20, 13)
        Me._rttyHzLabel.TabIndex = 11
        Me._rttyHzLabel.Text = "Hz"
        Me._rttyHzLabel.Visible = False
        '
        '_wideHzLabel
        '
        Me._wideHzLabel.AutoSize = True
        Me._wideHzLabel.Location = New System.Drawing.Point(246, 25)
        Me._wideHzLabel.Name = "lblWideHz"
        Me._wideHzLabel.Size = New System.Drawing.Size(20, 13)
        Me._wideHzLabel.TabIndex = 10
        Me._wideHzLabel.Text = "Hz"
        '
        '_narrowHzLabel
        '
        Me._narrowHzLabel.AutoSize = True
        Me._narrowHzLabel.Location = New System.Drawing.Point(128, 52)
        Me._narrowHzLabel.Name = "lblNarrowHz"
        Me._narrowHzLabel.Size = New System.Drawing.Size(20, 13)
        Me._narrowHzLabel.TabIndex = 9
        Me._narrowHzLabel.Text = "Hz"
        '
        '_pttOnDtrCheck
        '
        Me._pttOnDtrCheck.AutoSize = True
        Me._pttOnDtrCheck.Location = New System.Drawing.Point(200, 45)
        Me._pttOnDtrCheck.Name = "cbPTTonDTR"
        Me._pttOnDtrCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._pttOnDtrCheck.Size = New System.Drawing.Size(88, 17)
        Me._pttOnDtrCheck.TabIndex = 32
        Me._pttOnDtrCheck.Text = "PTT on DTR"
        Me._pttOnDtrCheck.UseVisualStyleBackColor = True
        AddHandler Me._pttOnDtrCheck.CheckedChanged, AddressOf Me.dtr_pttcat
        '
        '_pttOnRtsCheck
        '
        Me._pttOnRtsCheck.AutoSize = True
        Me._pttOnRtsCheck.Location = New System.Drawing.Point(201, 22)
        Me._pttOnRtsCheck.Name = "cbPTTonRTS"
        Me._pttOnRtsCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me._pttOnRtsCheck.Size = New System.Drawing.Size(87, 17)
        Me._pttOnRtsCheck.TabIndex = 33
        Me._pttOnRtsCheck.Text = "PTT on RTS"
        Me._pttOnRtsCheck.UseVisualStyleBackColor = True
        AddHandler Me._pttOnRtsCheck.CheckedChanged, AddressOf Me.rts_pttcat
        '
        '_pttCatGroup
        '
        Me._pttCatGroup.Controls.Add(Me._pttCatCheck)
        Me._pttCatGroup.Controls.Add(Me._pttOnRtsCheck)
        Me._pttCatGroup.Controls.Add(Me._pttCatLabel)
        Me._pttCatGroup.Controls.Add(Me._pttOnDtrCheck)
        Me._pttCatGroup.Location = New System.Drawing.Point(12, 230)
        Me._pttCatGroup.Name = "gbPTTthruCAT"
        Me._pttCatGroup.Size = New System.Drawing.Size(317, 73)
        Me._pttCatGroup.TabIndex = 28
        Me._pttCatGroup.TabStop = False
        Me._pttCatGroup.Text = "PTT Through CAT"
        '
        'RigControlForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(342, 439)
        Me.Controls.Add(Me._pttCatGroup)
        Me.Controls.Add(Me._passbandGroup)
        Me.Controls.Add(Me._radioGroup)
        Me.Controls.Add(Me._communicationGroup)
        Me.Controls.Add(Me._cancelButton)
        Me.Controls.Add(Me._saveButton)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRigControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Radio Control"
        AddHandler Me.Load, AddressOf Me.frm_load
        Me._communicationGroup.ResumeLayout(False)
        Me._communicationGroup.PerformLayout()
        Me._radioGroup.ResumeLayout(False)
        Me._radioGroup.PerformLayout()
        Me._passbandGroup.ResumeLayout(False)
        Me._passbandGroup.PerformLayout()
        Me._pttCatGroup.ResumeLayout(False)
        Me._pttCatGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend _saveButton As System.Windows.Forms.Button
    Friend _cancelButton As System.Windows.Forms.Button
    Friend _communicationGroup As System.Windows.Forms.GroupBox
    Friend _dtrHighLabel As System.Windows.Forms.Label
    Friend _rtsHighLabel As System.Windows.Forms.Label
    Friend _parityCombo As System.Windows.Forms.ComboBox
    Friend _parityLabel As System.Windows.Forms.Label
    Friend _rtsHighCheck As System.Windows.Forms.CheckBox
    Friend _dtrHighCheck As System.Windows.Forms.CheckBox
    Friend _stopBitsCombo As System.Windows.Forms.ComboBox
    Friend _stopBitsLabel As System.Windows.Forms.Label
    Friend _dataBitsCombo As System.Windows.Forms.ComboBox
    Friend _dataBitsLabel As System.Windows.Forms.Label
    Friend _baudRateLabel As System.Windows.Forms.Label
    Friend _baudRateCombo As System.Windows.Forms.ComboBox
    Friend _serialPortLabel As System.Windows.Forms.Label
    Friend _serialPortCombo As System.Windows.Forms.ComboBox
    Friend _radioGroup As System.Windows.Forms.GroupBox
    Friend _intervalCombo As System.Windows.Forms.ComboBox
    Friend _radioTypeLabel As System.Windows.Forms.Label
    Friend _radioTypeCombo As System.Windows.Forms.ComboBox
    Friend _icomAddressLabel As System.Windows.Forms.Label
    Friend _icomAddressText As System.Windows.Forms.TextBox
    Friend _pollIntervalLabel As System.Windows.Forms.Label
    Friend _ultraNarrowText As System.Windows.Forms.TextBox
    Friend _ultraNarrowLabel As System.Windows.Forms.Label
    Friend _narrowLabel As System.Windows.Forms.Label
    Friend _narrowText As System.Windows.Forms.TextBox
    Friend _wideLabel As System.Windows.Forms.Label
    Friend _wideText As System.Windows.Forms.TextBox
    Friend _rttyLabel As System.Windows.Forms.Label
    Friend _rttyText As System.Windows.Forms.TextBox
    Friend _ultraNarrowHzLabel As System.Windows.Forms.Label
    Friend _passbandGroup As System.Windows.Forms.GroupBox
    Friend _rttyHzLabel As System.Windows.Forms.Label
    Friend _wideHzLabel As System.Windows.Forms.Label
    Friend _narrowHzLabel As System.Windows.Forms.Label
    Private _pttCatCheck As System.Windows.Forms.CheckBox
    Private _pttCatLabel As System.Windows.Forms.Label
    Private _rtsHandshakeLabel As System.Windows.Forms.Label
    Friend _rtsHandshakeCheck As System.Windows.Forms.CheckBox
    Private _pttOnRtsCheck As System.Windows.Forms.CheckBox
    Private _pttOnDtrCheck As System.Windows.Forms.CheckBox
    Private _pttCatGroup As System.Windows.Forms.GroupBox
End Class
