<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AudioSetupForm
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AudioSetupForm))
        Me.InputDeviceLabel = New System.Windows.Forms.Label()
        Me.OutputDeviceLabel = New System.Windows.Forms.Label()
        Me.InputDeviceBox = New System.Windows.Forms.ComboBox()
        Me.OutputDeviceBox = New System.Windows.Forms.ComboBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.InputLineLabel = New System.Windows.Forms.Label()
        Me.InputLineBox = New System.Windows.Forms.ComboBox()
        Me.OutputLineBox = New System.Windows.Forms.ComboBox()
        Me.OutputLineLabel = New System.Windows.Forms.Label()
        Me.InputChannelLabel = New System.Windows.Forms.Label()
        Me.LeftRadio = New System.Windows.Forms.RadioButton()
        Me.RightRadio = New System.Windows.Forms.RadioButton()
        Me.InputChannelGroup = New System.Windows.Forms.GroupBox()
        Me.BothRadio = New System.Windows.Forms.RadioButton()
        Me.InputChannelGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'InputDeviceLabel
        '
        Me.InputDeviceLabel.AutoSize = True
        Me.InputDeviceLabel.Location = New System.Drawing.Point(17, 27)
        Me.InputDeviceLabel.Name = "lblSelectInput"
        Me.InputDeviceLabel.Size = New System.Drawing.Size(104, 13)
        Me.InputDeviceLabel.TabIndex = 0
        Me.InputDeviceLabel.Text = "Select Input Device:"
        '
        'OutputDeviceLabel
        '
        Me.OutputDeviceLabel.AutoSize = True
        Me.OutputDeviceLabel.Location = New System.Drawing.Point(9, 160)
        Me.OutputDeviceLabel.Name = "lblSelectOutput"
        Me.OutputDeviceLabel.Size = New System.Drawing.Size(112, 13)
        Me.OutputDeviceLabel.TabIndex = 0
        Me.OutputDeviceLabel.Text = "Select Output Device:"
        '
        'InputDeviceBox
        '
        Me.InputDeviceBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InputDeviceBox.FormattingEnabled = True
        Me.InputDeviceBox.Location = New System.Drawing.Point(127, 24)
        Me.InputDeviceBox.Name = "cbSelectInput"
        Me.InputDeviceBox.Size = New System.Drawing.Size(219, 21)
        Me.InputDeviceBox.TabIndex = 1
        AddHandler Me.InputDeviceBox.SelectedIndexChanged, AddressOf Me.InputDeviceBox_SelectedIndexChanged
        '
        'OutputDeviceBox
        '
        Me.OutputDeviceBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OutputDeviceBox.FormattingEnabled = True
        Me.OutputDeviceBox.Location = New System.Drawing.Point(127, 157)
        Me.OutputDeviceBox.Name = "cbSelectOutput"
        Me.OutputDeviceBox.Size = New System.Drawing.Size(219, 21)
        Me.OutputDeviceBox.TabIndex = 3
        AddHandler Me.OutputDeviceBox.SelectedIndexChanged, AddressOf Me.OutputDeviceBox_SelectedIndexChanged
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(190, 229)
        Me.SaveButton.Name = "btnSaveAudioConfig"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 5
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        AddHandler Me.SaveButton.Click, AddressOf Me.SaveButton_Click
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(271, 229)
        Me.CancelButton.Name = "btnCancelAudioConfig"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        AddHandler Me.CancelButton.Click, AddressOf Me.CancelButton_Click
        '
        'InputLineLabel
        '
        Me.InputLineLabel.AutoSize = True
        Me.InputLineLabel.Location = New System.Drawing.Point(31, 60)
        Me.InputLineLabel.Name = "lblSelectInputLine"
        Me.InputLineLabel.Size = New System.Drawing.Size(90, 13)
        Me.InputLineLabel.TabIndex = 0
        Me.InputLineLabel.Text = "Select Input Line:"
        '
        'InputLineBox
        '
        Me.InputLineBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InputLineBox.FormattingEnabled = True
        Me.InputLineBox.Location = New System.Drawing.Point(127, 60)
        Me.InputLineBox.Name = "cbSelectInputLine"
        Me.InputLineBox.Size = New System.Drawing.Size(219, 21)
        Me.InputLineBox.TabIndex = 2
        '
        'OutputLineBox
        '
        Me.OutputLineBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OutputLineBox.FormattingEnabled = True
        Me.OutputLineBox.Location = New System.Drawing.Point(127, 193)
        Me.OutputLineBox.Name = "cbSelectOutputLine"
        Me.OutputLineBox.Size = New System.Drawing.Size(219, 21)
        Me.OutputLineBox.TabIndex = 4
        '
        'OutputLineLabel
        '
        Me.OutputLineLabel.AutoSize = True
        Me.OutputLineLabel.Location = New System.Drawing.Point(23, 196)
        Me.OutputLineLabel.Name = "lblSelectOutputLine"
        Me.OutputLineLabel.Size = New System.Drawing.Size(98, 13)
        Me.OutputLineLabel.TabIndex = 0
        Me.OutputLineLabel.Text = "Select Output Line:"
        '
        'InputChannelLabel
        '
        Me.InputChannelLabel.AutoSize = True
        Me.InputChannelLabel.Location = New System.Drawing.Point(12, 101)
        Me.InputChannelLabel.Name = "lblInputChannel"
        Me.InputChannelLabel.Size = New System.Drawing.Size(109, 13)
        Me.InputChannelLabel.TabIndex = 7
        Me.InputChannelLabel.Text = "Select Input Channel:"
        '
        'LeftRadio
        '
        Me.LeftRadio.AutoSize = True
        Me.LeftRadio.Location = New System.Drawing.Point(92, 12)
        Me.LeftRadio.Name = "rbLeft"
        Me.LeftRadio.Size = New System.Drawing.Size(46, 17)
        Me.LeftRadio.TabIndex = 9
        Me.LeftRadio.TabStop = True
        Me.LeftRadio.Text = "Left:"
        Me.LeftRadio.UseVisualStyleBackColor = True
        '
        'RightRadio
        '
        Me.RightRadio.AutoSize = True
        Me.RightRadio.Location = New System.Drawing.Point(154, 12)
        Me.RightRadio.Name = "rbRight"
        Me.RightRadio.Size = New System.Drawing.Size(50, 17)
        Me.RightRadio.TabIndex = 10
        Me.RightRadio.TabStop = True
        Me.RightRadio.Text = "Right"
        Me.RightRadio.UseVisualStyleBackColor = True
        '
        'InputChannelGroup
        '
        Me.InputChannelGroup.Controls.Add(Me.BothRadio)
        Me.InputChannelGroup.Controls.Add(Me.RightRadio)
        Me.InputChannelGroup.Controls.Add(Me.LeftRadio)
        Me.InputChannelGroup.Location = New System.Drawing.Point(127, 87)
        Me.InputChannelGroup.Name = "gbInputChannel"
        Me.InputChannelGroup.Size = New System.Drawing.Size(219, 37)
        Me.InputChannelGroup.TabIndex = 11
        Me.InputChannelGroup.TabStop = False
        '
        'BothRadio
        '
        Me.BothRadio.AutoSize = True
        Me.BothRadio.Location = New System.Drawing.Point(20, 12)
        Me.BothRadio.Name = "rbMono"
        Me.BothRadio.Size = New System.Drawing.Size(47, 17)
        Me.BothRadio.TabIndex = 9
        Me.BothRadio.TabStop = True
        Me.BothRadio.Text = "Both"
        Me.BothRadio.UseVisualStyleBackColor = True
        '
        'AudioSetupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(381, 264)
        Me.Controls.Add(Me.InputChannelGroup)
        Me.Controls.Add(Me.InputChannelLabel)
        Me.Controls.Add(Me.OutputLineLabel)
        Me.Controls.Add(Me.OutputLineBox)
        Me.Controls.Add(Me.InputLineBox)
        Me.Controls.Add(Me.InputLineLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.OutputDeviceBox)
        Me.Controls.Add(Me.InputDeviceBox)
        Me.Controls.Add(Me.OutputDeviceLabel)
        Me.Controls.Add(Me.InputDeviceLabel)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAudioSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Audio Setup"
        AddHandler Me.Load, AddressOf Me.AudioSetupForm_Load
        Me.InputChannelGroup.ResumeLayout(False)
        Me.InputChannelGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend InputDeviceLabel As System.Windows.Forms.Label
    Friend OutputDeviceLabel As System.Windows.Forms.Label
    Friend InputDeviceBox As System.Windows.Forms.ComboBox
    Friend OutputDeviceBox As System.Windows.Forms.ComboBox
    Friend SaveButton As System.Windows.Forms.Button
    Friend Shadows CancelButton As System.Windows.Forms.Button
    Friend InputLineLabel As System.Windows.Forms.Label
    Friend InputLineBox As System.Windows.Forms.ComboBox
    Friend OutputLineBox As System.Windows.Forms.ComboBox
    Friend OutputLineLabel As System.Windows.Forms.Label
    Private InputChannelLabel As System.Windows.Forms.Label
    Private LeftRadio As System.Windows.Forms.RadioButton
    Private RightRadio As System.Windows.Forms.RadioButton
    Private InputChannelGroup As System.Windows.Forms.GroupBox
    Private BothRadio As System.Windows.Forms.RadioButton
End Class
