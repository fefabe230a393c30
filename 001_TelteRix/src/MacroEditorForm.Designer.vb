<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MacroEditorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MacroEditorForm))
        Me.KeyLabelLabel = New System.Windows.Forms.Label
        Me.KeyLabelTextBox = New System.Windows.Forms.TextBox
        Me.MacroTextBox = New System.Windows.Forms.TextBox
        Me.MacroTagsListBox = New System.Windows.Forms.ListBox
        Me.MacroTextLabel = New System.Windows.Forms.Label
        Me.InsertMacroTagButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.MacroTagsLabel = New System.Windows.Forms.Label
        Me.RepeatIntervalLabel = New System.Windows.Forms.Label
        Me.MacroIntervalTextBox = New System.Windows.Forms.TextBox
        Me.IntervalSecondsLabel = New System.Windows.Forms.Label
        Me.gbButtonColor = New System.Windows.Forms.GroupBox
        Me.cbDefaultlButtonColor = New System.Windows.Forms.CheckBox
        Me.btnButtonColor = New System.Windows.Forms.Button
        Me.cdButtonColor = New System.Windows.Forms.ColorDialog
        Me.gbButtonColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'KeyLabelLabel
        '
        Me.KeyLabelLabel.AutoSize = True
        Me.KeyLabelLabel.Location = New System.Drawing.Point(13, 22)
        Me.KeyLabelLabel.Name = "lblKeyLabel"
        Me.KeyLabelLabel.Size = New System.Drawing.Size(53, 13)
        Me.KeyLabelLabel.TabIndex = 0
        Me.KeyLabelLabel.Text = "Key label:"
        '
        'KeyLabelTextBox
        '
        Me.KeyLabelTextBox.Location = New System.Drawing.Point(72, 19)
        Me.KeyLabelTextBox.MaxLength = 8
        Me.KeyLabelTextBox.Name = "txtKeyLabel"
        Me.KeyLabelTextBox.Size = New System.Drawing.Size(54, 20)
        Me.KeyLabelTextBox.TabIndex = 1
        '
        'MacroTextBox
        '
        Me.MacroTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MacroTextBox.BackColor = System.Drawing.Color.White
        Me.MacroTextBox.Location = New System.Drawing.Point(16, 65)
        Me.MacroTextBox.MaxLength = 65535
        Me.MacroTextBox.Multiline = True
        Me.MacroTextBox.Name = "tbMacro"
        Me.MacroTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MacroTextBox.Size = New System.Drawing.Size(252, 200)
        Me.MacroTextBox.TabIndex = 2
        '
        'MacroTagsListBox
        '
        Me.MacroTagsListBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MacroTagsListBox.BackColor = System.Drawing.Color.White
        Me.MacroTagsListBox.FormattingEnabled = True
        Me.MacroTagsListBox.Items.AddRange(New Object() {"<MYCALL>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your Callsing", "<MYNAME>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your Name", "<MYCITY>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your City", "<MYSTATE>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your State", "<MYCOUNTY>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your County", "<MYGRID>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your Gridsquare", "<MYEMAIL>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your Email Address", "<MYWEB>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your Website Address", "<MYIOTA>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your IOTA Number", "<MYCQZ>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your CQ Zone", "<MYITUZ>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your ITU Zone", "<MYEPC>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your EPC Number", "<MYTENX>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your TenTen Number", "<MYQSLVIA>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Your QSL Via", "---------------------------------------------------------------------------------------------------------------", "<CALL>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Callsign of Other Station", "<NAME>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Name of Operator Other Station", "<QTH>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Location of Other Station", "<MYRST>" & Global.Microsoft.VisualBasic.ChrW(9) & "- RST Received", "<RST>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- RST Report for Other Station", "<MODE>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Operating Mode", "<BAND>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Current Band Selection", "<SN>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Signal to Noise Ratio", "<POWER>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Power You Are Running", "<COMMENT>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Content of Cmment Field", "<STATE>" & Global.Microsoft.VisualBasic.ChrW(9) & "- State of Other Station", "<COUNTY>" & Global.Microsoft.VisualBasic.ChrW(9) & "- County of Other Station", "<GRID>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Gridsquare of Other Station", "<IOTA>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- IOTA Number of Other Station", "<SERIALRXNR>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Serial Number Received from Other Station", "<SERIALTXNR>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Serial Number Transmitted to Other Station", "<CQZ>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- CQ Zone Number of Other Station", "<ITUZ>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- ITU Zone Number of Other Station", "<NOTES>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Content of Notes Field", "----------------------------------------------------------------------------------------------------------------", "<TX>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Switch to Transmit", "<RX> " & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Switch to Receive", "<RXANDCLEAR>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Switch to Receive and Clear Transmit Window", "<TXRXTOGGLE>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Transmit/Receive Toggle", "<CWID>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Send callsign in CW mode", "----------------------------------------------------------------------------------------------------------------", "<LOG> " & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Log the QSO", "<LOGANDCLEAR>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Log the QSO and Clear the Log Bar", "----------------------------------------------------------------------------------------------------------------", "<RXCLEAR>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Clear RX Window", "<TXCLEAR> " & Global.Microsoft.VisualBasic.ChrW(9) & "- Clear TX Window", "<MULTICLEAR>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Clear Multichannel Window", "----------------------------------------------------------------------------------------------------------------", "<TIME>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert current UTC time in HH:MM:SS format", "<TIMEHHMM>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert current UTC time in HH:MM format", "<DATE>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert current date in UTC", "----------------------------------------------------------------------------------------------------------------", "<GRAB>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Put the selected callsign in the Callsign field", "<DELGRAB>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Delete a callsign from the grab list", "----------------------------------------------------------------------------------------------------------------", "<FILE:full_path>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert content of file ""full_path"".", "<CR>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert a Carriage Return character", "<LF>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert Line Feed character", "<CRLF>" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "- Insert Carriage Return and Line Feed characters", "----------------------------------------------------------------------------------------------------------------", "<MCDON>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Turn Multi Channel Display on", "<MCDOFF>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Turn Multi Channel Display off", "<AFCON>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Turn AFC on", "<AFCOFF>" & Global.Microsoft.VisualBasic.ChrW(9) & "- Turn AFC off"})
        Me.MacroTagsListBox.Location = New System.Drawing.Point(332, 65)
        Me.MacroTagsListBox.Name = "lbMacroTags"
        Me.MacroTagsListBox.Size = New System.Drawing.Size(368, 199)
        Me.MacroTagsListBox.TabIndex = 0
        '
        'MacroTextLabel
        '
        Me.MacroTextLabel.AutoSize = True
        Me.MacroTextLabel.Location = New System.Drawing.Point(13, 46)
        Me.MacroTextLabel.Name = "lblMacroText"
        Me.MacroTextLabel.Size = New System.Drawing.Size(60, 13)
        Me.MacroTextLabel.TabIndex = 4
        Me.MacroTextLabel.Text = "Macro text:"
        '
        'InsertMacroTagButton
        '
        Me.InsertMacroTagButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsertMacroTagButton.Location = New System.Drawing.Point(274, 149)
        Me.InsertMacroTagButton.Name = "btnInsertMacroTag"
        Me.InsertMacroTagButton.Size = New System.Drawing.Size(49, 23)
        Me.InsertMacroTagButton.TabIndex = 5
        Me.InsertMacroTagButton.Text = "<<"
        Me.InsertMacroTagButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(429, 290)
        Me.SaveButton.Name = "btnMacroSave"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 6
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(520, 290)
        Me.CancelButton.Name = "btnMacroCancel"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'MacroTagsLabel
        '
        Me.MacroTagsLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MacroTagsLabel.AutoSize = True
        Me.MacroTagsLabel.Location = New System.Drawing.Point(329, 45)
        Me.MacroTagsLabel.Name = "lblMacroTags"
        Me.MacroTagsLabel.Size = New System.Drawing.Size(63, 13)
        Me.MacroTagsLabel.TabIndex = 8
        Me.MacroTagsLabel.Text = "Macro tags:"
        '
        'RepeatIntervalLabel
        '
        Me.RepeatIntervalLabel.AutoSize = True
        Me.RepeatIntervalLabel.Location = New System.Drawing.Point(142, 21)
        Me.RepeatIntervalLabel.Name = "lblMacroTimer"
        Me.RepeatIntervalLabel.Size = New System.Drawing.Size(82, 13)
        Me.RepeatIntervalLabel.TabIndex = 9
        Me.RepeatIntervalLabel.Text = "Repeat interval:"
        '
        'MacroIntervalTextBox
        '
        Me.MacroIntervalTextBox.Location = New System.Drawing.Point(230, 19)
        Me.MacroIntervalTextBox.Name = "txtMacroInterval"
        Me.MacroIntervalTextBox.Size = New System.Drawing.Size(37, 20)
        Me.MacroIntervalTextBox.TabIndex = 10
        '
        'IntervalSecondsLabel
        '
        Me.IntervalSecondsLabel.AutoSize = True
        Me.IntervalSecondsLabel.Location = New System.Drawing.Point(271, 22)
        Me.IntervalSecondsLabel.Name = "lblMacroIntervalSecs"
        Me.IntervalSecondsLabel.Size = New System.Drawing.Size(27, 13)
        Me.IntervalSecondsLabel.TabIndex = 11
        Me.IntervalSecondsLabel.Text = "sec."
        '
        'gbButtonColor
        '
        Me.gbButtonColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbButtonColor.Controls.Add(Me.cbDefaultlButtonColor)
        Me.gbButtonColor.Controls.Add(Me.btnButtonColor)
        Me.gbButtonColor.Location = New System.Drawing.Point(17, 271)
        Me.gbButtonColor.Name = "gbButtonColor"
        Me.gbButtonColor.Size = New System.Drawing.Size(251, 48)
        Me.gbButtonColor.TabIndex = 12
        Me.gbButtonColor.TabStop = False
        Me.gbButtonColor.Text = "Button Color"
        '
        'cbDefaultlButtonColor
        '
        Me.cbDefaultlButtonColor.AutoSize = True
        Me.cbDefaultlButtonColor.Location = New System.Drawing.Point(158, 23)
        Me.cbDefaultlButtonColor.Name = "cbDefaultlButtonColor"
        Me.cbDefaultlButtonColor.Size = New System.Drawing.Size(87, 17)
        Me.cbDefaultlButtonColor.TabIndex = 1
        Me.cbDefaultlButtonColor.Text = "Default Color"
        Me.cbDefaultlButtonColor.UseVisualStyleBackColor = True
        '
        'btnButtonColor
        '
        Me.btnButtonColor.Location = New System.Drawing.Point(15, 19)
        Me.btnButtonColor.Name = "btnButtonColor"
        Me.btnButtonColor.Size = New System.Drawing.Size(127, 23)
        Me.btnButtonColor.TabIndex = 0
        Me.btnButtonColor.Text = "Change Button Color"
        Me.btnButtonColor.UseVisualStyleBackColor = True
        '
        'MacroEditorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 325)
        Me.Controls.Add(Me.gbButtonColor)
        Me.Controls.Add(Me.IntervalSecondsLabel)
        Me.Controls.Add(Me.MacroIntervalTextBox)
        Me.Controls.Add(Me.RepeatIntervalLabel)
        Me.Controls.Add(Me.MacroTagsLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.InsertMacroTagButton)
        Me.Controls.Add(Me.MacroTextLabel)
        Me.Controls.Add(Me.MacroTagsListBox)
        Me.Controls.Add(Me.MacroTextBox)
        Me.Controls.Add(Me.KeyLabelTextBox)
        Me.Controls.Add(Me.KeyLabelLabel)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Name = "frmMacros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Macro Editor"
        Me.gbButtonColor.ResumeLayout(False)
        Me.gbButtonColor.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KeyLabelLabel As System.Windows.Forms.Label
    Friend WithEvents KeyLabelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MacroTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MacroTagsListBox As System.Windows.Forms.ListBox
    Friend WithEvents MacroTextLabel As System.Windows.Forms.Label
    Friend WithEvents InsertMacroTagButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents MacroTagsLabel As System.Windows.Forms.Label
    Friend WithEvents RepeatIntervalLabel As System.Windows.Forms.Label
    Friend WithEvents MacroIntervalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IntervalSecondsLabel As System.Windows.Forms.Label
    Private WithEvents gbButtonColor As System.Windows.Forms.GroupBox
    Private WithEvents cbDefaultlButtonColor As System.Windows.Forms.CheckBox
    Private WithEvents btnButtonColor As System.Windows.Forms.Button
    Private WithEvents cdButtonColor As System.Windows.Forms.ColorDialog
End Class
