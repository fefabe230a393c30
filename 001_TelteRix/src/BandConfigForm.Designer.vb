<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BandConfigForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BandConfigForm))
        Me.lbl0 = New System.Windows.Forms.Label()
        Me.lblBand = New System.Windows.Forms.Label()
        Me.lblFrequency = New System.Windows.Forms.Label()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.gb0 = New System.Windows.Forms.GroupBox()
        Me.rbUSB0 = New System.Windows.Forms.RadioButton()
        Me.rbLSB0 = New System.Windows.Forms.RadioButton()
        Me.txt0 = New System.Windows.Forms.TextBox()
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.rbUSB1 = New System.Windows.Forms.RadioButton()
        Me.rbLSB1 = New System.Windows.Forms.RadioButton()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.txt3 = New System.Windows.Forms.TextBox()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.rbUSB3 = New System.Windows.Forms.RadioButton()
        Me.rbLSB3 = New System.Windows.Forms.RadioButton()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.txt4 = New System.Windows.Forms.TextBox()
        Me.gb4 = New System.Windows.Forms.GroupBox()
        Me.rbUSB4 = New System.Windows.Forms.RadioButton()
        Me.rbLSB4 = New System.Windows.Forms.RadioButton()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.txt5 = New System.Windows.Forms.TextBox()
        Me.gb5 = New System.Windows.Forms.GroupBox()
        Me.rbUSB5 = New System.Windows.Forms.RadioButton()
        Me.rbLSB5 = New System.Windows.Forms.RadioButton()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.txt6 = New System.Windows.Forms.TextBox()
        Me.gb6 = New System.Windows.Forms.GroupBox()
        Me.rbUSB6 = New System.Windows.Forms.RadioButton()
        Me.rbLSB6 = New System.Windows.Forms.RadioButton()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.txt7 = New System.Windows.Forms.TextBox()
        Me.gb7 = New System.Windows.Forms.GroupBox()
        Me.rbUSB7 = New System.Windows.Forms.RadioButton()
        Me.rbLSB7 = New System.Windows.Forms.RadioButton()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.txt8 = New System.Windows.Forms.TextBox()
        Me.gb8 = New System.Windows.Forms.GroupBox()
        Me.rbUSB8 = New System.Windows.Forms.RadioButton()
        Me.rbLSB8 = New System.Windows.Forms.RadioButton()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.txt9 = New System.Windows.Forms.TextBox()
        Me.gb9 = New System.Windows.Forms.GroupBox()
        Me.rbUSB9 = New System.Windows.Forms.RadioButton()
        Me.rbLSB9 = New System.Windows.Forms.RadioButton()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.txt10 = New System.Windows.Forms.TextBox()
        Me.gb10 = New System.Windows.Forms.GroupBox()
        Me.rbUSB10 = New System.Windows.Forms.RadioButton()
        Me.rbLSB10 = New System.Windows.Forms.RadioButton()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.txt11 = New System.Windows.Forms.TextBox()
        Me.gb11 = New System.Windows.Forms.GroupBox()
        Me.rbUSB11 = New System.Windows.Forms.RadioButton()
        Me.rbLSB11 = New System.Windows.Forms.RadioButton()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.txt12 = New System.Windows.Forms.TextBox()
        Me.gb12 = New System.Windows.Forms.GroupBox()
        Me.rbUSB12 = New System.Windows.Forms.RadioButton()
        Me.rbLSB12 = New System.Windows.Forms.RadioButton()
        Me.lbl12 = New System.Windows.Forms.Label()
        Me.lblTone = New System.Windows.Forms.Label()
        Me.cbTone0 = New System.Windows.Forms.CheckBox()
        Me.cbTone1 = New System.Windows.Forms.CheckBox()
        Me.cbTone3 = New System.Windows.Forms.CheckBox()
        Me.cbTone4 = New System.Windows.Forms.CheckBox()
        Me.cbTone5 = New System.Windows.Forms.CheckBox()
        Me.cbTone6 = New System.Windows.Forms.CheckBox()
        Me.cbTone7 = New System.Windows.Forms.CheckBox()
        Me.cbTone8 = New System.Windows.Forms.CheckBox()
        Me.cbTone9 = New System.Windows.Forms.CheckBox()
        Me.cbTone10 = New System.Windows.Forms.CheckBox()
        Me.cbTone11 = New System.Windows.Forms.CheckBox()
        Me.cbTone12 = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.rbUSB2 = New System.Windows.Forms.RadioButton()
        Me.rbLSB2 = New System.Windows.Forms.RadioButton()
        Me.cbTone2 = New System.Windows.Forms.CheckBox()
        Me.gb0.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.gb4.SuspendLayout()
        Me.gb5.SuspendLayout()
        Me.gb6.SuspendLayout()
        Me.gb7.SuspendLayout()
        Me.gb8.SuspendLayout()
        Me.gb9.SuspendLayout()
        Me.gb10.SuspendLayout()
        Me.gb11.SuspendLayout()
        Me.gb12.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl0
        '
        Me.lbl0.AutoSize = True
        Me.lbl0.Location = New System.Drawing.Point(13, 38)
        Me.lbl0.Name = "lbl0"
        Me.lbl0.Size = New System.Drawing.Size(33, 13)
        Me.lbl0.TabIndex = 0
        Me.lbl0.Text = "160m"
        '
        'lblBand
        '
        Me.lblBand.AutoSize = True
        Me.lblBand.Location = New System.Drawing.Point(13, 13)
        Me.lblBand.Name = "lblBand"
        Me.lblBand.Size = New System.Drawing.Size(35, 13)
        Me.lblBand.TabIndex = 2
        Me.lblBand.Text = "Band:"
        '
        'lblFrequency
        '
        Me.lblFrequency.AutoSize = True
        Me.lblFrequency.Location = New System.Drawing.Point(55, 13)
        Me.lblFrequency.Name = "lblFrequency"
        Me.lblFrequency.Size = New System.Drawing.Size(82, 13)
        Me.lblFrequency.TabIndex = 3
        Me.lblFrequency.Text = "Frequency (Hz):"
        '
        'lblMode
        '
        Me.lblMode.AutoSize = True
        Me.lblMode.Location = New System.Drawing.Point(178, 13)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(37, 13)
        Me.lblMode.TabIndex = 4
        Me.lblMode.Text = "Mode:"
        '
        'gb0
        '
        Me.gb0.Controls.Add(Me.rbUSB0)
        Me.gb0.Controls.Add(Me.rbLSB0)
        Me.gb0.Location = New System.Drawing.Point(181, 29)
        Me.gb0.Name = "gb0"
        Me.gb0.Size = New System.Drawing.Size(109, 28)
        Me.gb0.TabIndex = 6
        Me.gb0.TabStop = False
        '
        'rbUSB0
        '
        Me.rbUSB0.AutoSize = True
        Me.rbUSB0.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB0.Name = "rbUSB0"
        Me.rbUSB0.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB0.TabIndex = 1
        Me.rbUSB0.TabStop = True
        Me.rbUSB0.Text = "USB"
        Me.rbUSB0.UseVisualStyleBackColor = True
        '
        'rbLSB0
        '
        Me.rbLSB0.AutoSize = True
        Me.rbLSB0.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB0.Name = "rbLSB0"
        Me.rbLSB0.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB0.TabIndex = 0
        Me.rbLSB0.TabStop = True
        Me.rbLSB0.Text = "LSB"
        Me.rbLSB0.UseVisualStyleBackColor = True
        '
        'txt0
        '
        Me.txt0.Location = New System.Drawing.Point(58, 35)
        Me.txt0.Name = "txt0"
        Me.txt0.Size = New System.Drawing.Size(100, 20)
        Me.txt0.TabIndex = 7
        '
        'txt1
        '
        Me.txt1.Location = New System.Drawing.Point(58, 70)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(100, 20)
        Me.txt1.TabIndex = 10
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.rbUSB1)
        Me.gb1.Controls.Add(Me.rbLSB1)
        Me.gb1.Location = New System.Drawing.Point(181, 64)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(109, 28)
        Me.gb1.TabIndex = 9
        Me.gb1.TabStop = False
        '
        'rbUSB1
        '
        Me.rbUSB1.AutoSize = True
        Me.rbUSB1.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB1.Name = "rbUSB1"
        Me.rbUSB1.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB1.TabIndex = 1
        Me.rbUSB1.TabStop = True
        Me.rbUSB1.Text = "USB"
        Me.rbUSB1.UseVisualStyleBackColor = True
        '
        'rbLSB1
        '
        Me.rbLSB1.AutoSize = True
        Me.rbLSB1.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB1.Name = "rbLSB1"
        Me.rbLSB1.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB1.TabIndex = 0
        Me.rbLSB1.TabStop = True
        Me.rbLSB1.Text = "LSB"
        Me.rbLSB1.UseVisualStyleBackColor = True
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(13, 73)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(27, 13)
        Me.lbl1.TabIndex = 8
        Me.lbl1.Text = "80m"
        '
        'txt3
        '
        Me.txt3.Location = New System.Drawing.Point(58, 140)
        Me.txt3.Name = "txt3"
        Me.txt3.Size = New System.Drawing.Size(100, 20)
        Me.txt3.TabIndex = 13
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.rbUSB3)
        Me.gb3.Controls.Add(Me.rbLSB3)
        Me.gb3.Location = New System.Drawing.Point(181, 134)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(109, 28)
        Me.gb3.TabIndex = 12
        Me.gb3.TabStop = False
        '
        'rbUSB3
        '
        Me.rbUSB3.AutoSize = True
        Me.rbUSB3.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB3.Name = "rbUSB3"
        Me.rbUSB3.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB3.TabIndex = 1
        Me.rbUSB3.TabStop = True
        Me.rbUSB3.Text = "USB"
        Me.rbUSB3.UseVisualStyleBackColor = True
        '
        'rbLSB3
        '
        Me.rbLSB3.AutoSize = True
        Me.rbLSB3.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB3.Name = "rbLSB3"
        Me.rbLSB3.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB3.TabIndex = 0
        Me.rbLSB3.TabStop = True
        Me.rbLSB3.Text = "LSB"
        Me.rbLSB3.UseVisualStyleBackColor = True
        '
        'lbl3
        '
        Me.lbl3.AutoSize = True
        Me.lbl3.Location = New System.Drawing.Point(13, 143)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(27, 13)
        Me.lbl3.TabIndex = 11
        Me.lbl3.Text = "40m"
        '
        'txt4
        '
        Me.txt4.Location = New System.Drawing.Point(58, 174)
        Me.txt4.Name = "txt4"
        Me.txt4.Size = New System.Drawing.Size(100, 20)
        Me.txt4.TabIndex = 16
        '
        'gb4
        '
        Me.gb4.Controls.Add(Me.rbUSB4)
        Me.gb4.Controls.Add(Me.rbLSB4)
        Me.gb4.Location = New System.Drawing.Point(181, 168)
        Me.gb4.Name = "gb4"
        Me.gb4.Size = New System.Drawing.Size(109, 28)
        Me.gb4.TabIndex = 15
        Me.gb4.TabStop = False
        '
        'rbUSB4
        '
        Me.rbUSB4.AutoSize = True
        Me.rbUSB4.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB4.Name = "rbUSB4"
        Me.rbUSB4.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB4.TabIndex = 1
        Me.rbUSB4.TabStop = True
        Me.rbUSB4.Text = "USB"
        Me.rbUSB4.UseVisualStyleBackColor = True
        '
        'rbLSB4
        '
        Me.rbLSB4.AutoSize = True
        Me.rbLSB4.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB4.Name = "rbLSB4"
        Me.rbLSB4.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB4.TabIndex = 0
        Me.rbLSB4.TabStop = True
        Me.rbLSB4.Text = "LSB"
        Me.rbLSB4.UseVisualStyleBackColor = True
        '
        'lbl4
        '
        Me.lbl4.AutoSize = True
        Me.lbl4.Location = New System.Drawing.Point(13, 177)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(27, 13)
        Me.lbl4.TabIndex = 14
        Me.lbl4.Text = "30m"
        '
        'txt5
        '
        Me.txt5.Location = New System.Drawing.Point(58, 208)
        Me.txt5.Name = "txt5"
        Me.txt5.Size = New System.Drawing.Size(100, 20)
        Me.txt5.TabIndex = 19
        '
        'gb5
        '
        Me.gb5.Controls.Add(Me.rbUSB5)
        Me.gb5.Controls.Add(Me.rbLSB5)
        Me.gb5.Location = New System.Drawing.Point(181, 202)
        Me.gb5.Name = "gb5"
        Me.gb5.Size = New System.Drawing.Size(109, 28)
        Me.gb5.TabIndex = 18
        Me.gb5.TabStop = False
        '
        'rbUSB5
        '
        Me.rbUSB5.AutoSize = True
        Me.rbUSB5.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB5.Name = "rbUSB5"
        Me.rbUSB5.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB5.TabIndex = 1
        Me.rbUSB5.TabStop = True
        Me.rbUSB5.Text = "USB"
        Me.rbUSB5.UseVisualStyleBackColor = True
        '
        'rbLSB5
        '
        Me.rbLSB5.AutoSize = True
        Me.rbLSB5.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB5.Name = "rbLSB5"
        Me.rbLSB5.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB5.TabIndex = 0
        Me.rbLSB5.TabStop = True
        Me.rbLSB5.Text = "LSB"
        Me.rbLSB5.UseVisualStyleBackColor = True
        '
        'lbl5
        '
        Me.lbl5.AutoSize = True
        Me.lbl5.Location = New System.Drawing.Point(13, 211)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(27, 13)
        Me.lbl5.TabIndex = 17
        Me.lbl5.Text = "20m"
        '
        'txt6
        '
        Me.txt6.Location = New System.Drawing.Point(58, 242)
        Me.txt6.Name = "txt6"
        Me.txt6.Size = New System.Drawing.Size(100, 20)
        Me.txt6.TabIndex = 22
        '
        'gb6
        '
        Me.gb6.Controls.Add(Me.rbUSB6)
        Me.gb6.Controls.Add(Me.rbLSB6)
        Me.gb6.Location = New System.Drawing.Point(181, 236)
        Me.gb6.Name = "gb6"
        Me.gb6.Size = New System.Drawing.Size(109, 28)
        Me.gb6.TabIndex = 21
        Me.gb6.TabStop = False
        '
        'rbUSB6
        '
        Me.rbUSB6.AutoSize = True
        Me.rbUSB6.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB6.Name = "rbUSB6"
        Me.rbUSB6.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB6.TabIndex = 1
        Me.rbUSB6.TabStop = True
        Me.rbUSB6.Text = "USB"
        Me.rbUSB6.UseVisualStyleBackColor = True
        '
        'rbLSB6
        '
        Me.rbLSB6.AutoSize = True
        Me.rbLSB6.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB6.Name = "rbLSB6"
        Me.rbLSB6.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB6.TabIndex = 0
        Me.rbLSB6.TabStop = True
        Me.rbLSB6.Text = "LSB"
        Me.rbLSB6.UseVisualStyleBackColor = True
        '
        'lbl6
        '
        Me.lbl6.AutoSize = True
        Me.lbl6.Location = New System.Drawing.Point(13, 245)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(27, 13)
        Me.lbl6.TabIndex = 20
        Me.lbl6.Text = "17m"
        '
        'txt7
        '
        Me.txt7.Location = New System.Drawing.Point(58, 276)
        Me.txt7.Name = "txt7"
        Me.txt7.Size = New System.Drawing.Size(100, 20)
        Me.txt7.TabIndex = 25
        '
        'gb7
        '
        Me.gb7.Controls.Add(Me.rbUSB7)
        Me.gb7.Controls.Add(Me.rbLSB7)
        Me.gb7.Location = New System.Drawing.Point(181, 270)
        Me.gb7.Name = "gb7"
        Me.gb7.Size = New System.Drawing.Size(109, 28)
        Me.gb7.TabIndex = 24
        Me.gb7.TabStop = False
        '
        'rbUSB7
        '
        Me.rbUSB7.AutoSize = True
        Me.rbUSB7.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB7.Name = "rbUSB7"
        Me.rbUSB7.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB7.TabIndex = 1
        Me.rbUSB7.TabStop = True
        Me.rbUSB7.Text = "USB"
        Me.rbUSB7.UseVisualStyleBackColor = True
        '
        'rbLSB7
        '
        Me.rbLSB7.AutoSize = True
        Me.rbLSB7.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB7.Name = "rbLSB7"
        Me.rbLSB7.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB7.TabIndex = 0
        Me.rbLSB7.TabStop = True
        Me.rbLSB7.Text = "LSB"
        Me.rbLSB7.UseVisualStyleBackColor = True
        '
        'lbl7
        '
        Me.lbl7.AutoSize = True
        Me.lbl7.Location = New System.Drawing.Point(13, 279)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(27, 13)
        Me.lbl7.TabIndex = 23
        Me.lbl7.Text = "15m"
        '
        'txt8
        '
        Me.txt8.Location = New System.Drawing.Point(58, 310)
        Me.txt8.Name = "txt8"
        Me.txt8.Size = New System.Drawing.Size(100, 20)
        Me.txt8.TabIndex = 28
        '
        'gb8
        '
        Me.gb8.Controls.Add(Me.rbUSB8)
        Me.gb8.Controls.Add(Me.rbLSB8)
        Me.gb8.Location = New System.Drawing.Point(181, 304)
        Me.gb8.Name = "gb8"
        Me.gb8.Size = New System.Drawing.Size(109, 28)
        Me.gb8.TabIndex = 27
        Me.gb8.TabStop = False
        '
        'rbUSB8
        '
        Me.rbUSB8.AutoSize = True
        Me.rbUSB8.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB8.Name = "rbUSB8"
        Me.rbUSB8.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB8.TabIndex = 1
        Me.rbUSB8.TabStop = True
        Me.rbUSB8.Text = "USB"
        Me.rbUSB8.UseVisualStyleBackColor = True
        '
        'rbLSB8
        '
        Me.rbLSB8.AutoSize = True
        Me.rbLSB8.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB8.Name = "rbLSB8"
        Me.rbLSB8.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB8.TabIndex = 0
        Me.rbLSB8.TabStop = True
        Me.rbLSB8.Text = "LSB"
        Me.rbLSB8.UseVisualStyleBackColor = True
        '
        'lbl8
        '
        Me.lbl8.AutoSize = True
        Me.lbl8.Location = New System.Drawing.Point(13, 313)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(27, 13)
        Me.lbl8.TabIndex = 26
        Me.lbl8.Text = "12m"
        '
        'txt9
        '
        Me.txt9.Location = New System.Drawing.Point(58, 344)
        Me.txt9.Name = "txt9"
        Me.txt9.Size = New System.Drawing.Size(100, 20)
        Me.txt9.TabIndex = 31
        '
        'gb9
        '
        Me.gb9.Controls.Add(Me.rbUSB9)
        Me.gb9.Controls.Add(Me.rbLSB9)
        Me.gb9.Location = New System.Drawing.Point(181, 338)
        Me.gb9.Name = "gb9"
        Me.gb9.Size = New System.Drawing.Size(109, 28)
        Me.gb9.TabIndex = 30
        Me.gb9.TabStop = False
        '
        'rbUSB9
        '
        Me.rbUSB9.AutoSize = True
        Me.rbUSB9.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB9.Name = "rbUSB9"
        Me.rbUSB9.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB9.TabIndex = 1
        Me.rbUSB9.TabStop = True
        Me.rbUSB9.Text = "USB"
        Me.rbUSB9.UseVisualStyleBackColor = True
        '
        'rbLSB9
        '
        Me.rbLSB9.AutoSize = True
        Me.rbLSB9.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB9.Name = "rbLSB9"
        Me.rbLSB9.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB9.TabIndex = 0
        Me.rbLSB9.TabStop = True
        Me.rbLSB9.Text = "LSB"
        Me.rbLSB9.UseVisualStyleBackColor = True
        '
        'lbl9
        '
        Me.lbl9.AutoSize = True
        Me.lbl9.Location = New System.Drawing.Point(13, 347)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(27, 13)
        Me.lbl9.TabIndex = 29
        Me.lbl9.Text = "10m"
        '
        'txt10
        '
        Me.txt10.Location = New System.Drawing.Point(58, 378)
        Me.txt10.Name = "txt10"
        Me.txt10.Size = New System.Drawing.Size(100, 20)
        Me.txt10.TabIndex = 34
        '
        'gb10
        '
        Me.gb10.Controls.Add(Me.rbUSB10)
        Me.gb10.Controls.Add(Me.rbLSB10)
        Me.gb10.Location = New System.Drawing.Point(181, 372)
        Me.gb10.Name = "gb10"
        Me.gb10.Size = New System.Drawing.Size(109, 28)
        Me.gb10.TabIndex = 33
        Me.gb10.TabStop = False
        '
        'rbUSB10
        '
        Me.rbUSB10.AutoSize = True
        Me.rbUSB10.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB10.Name = "rbUSB10"
        Me.rbUSB10.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB10.TabIndex = 1
        Me.rbUSB10.TabStop = True
        Me.rbUSB10.Text = "USB"
        Me.rbUSB10.UseVisualStyleBackColor = True
        '
        'rbLSB10
        '
        Me.rbLSB10.AutoSize = True
        Me.rbLSB10.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB10.Name = "rbLSB10"
        Me.rbLSB10.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB10.TabIndex = 0
        Me.rbLSB10.TabStop = True
        Me.rbLSB10.Text = "LSB"
        Me.rbLSB10.UseVisualStyleBackColor = True
        '
        'lbl10
        '
        Me.lbl10.AutoSize = True
        Me.lbl10.Location = New System.Drawing.Point(13, 381)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(21, 13)
        Me.lbl10.TabIndex = 32
        Me.lbl10.Text = "6m"
        '
        'txt11
        '
        Me.txt11.Location = New System.Drawing.Point(58, 412)
        Me.txt11.Name = "txt11"
        Me.txt11.Size = New System.Drawing.Size(100, 20)
        Me.txt11.TabIndex = 40
        '
        'gb11
        '
        Me.gb11.Controls.Add(Me.rbUSB11)
        Me.gb11.Controls.Add(Me.rbLSB11)
        Me.gb11.Location = New System.Drawing.Point(181, 406)
        Me.gb11.Name = "gb11"
        Me.gb11.Size = New System.Drawing.Size(109, 28)
        Me.gb11.TabIndex = 39
        Me.gb11.TabStop = False
        '
        'rbUSB11
        '
        Me.rbUSB11.AutoSize = True
        Me.rbUSB11.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB11.Name = "rbUSB11"
        Me.rbUSB11.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB11.TabIndex = 1
        Me.rbUSB11.TabStop = True
        Me.rbUSB11.Text = "USB"
        Me.rbUSB11.UseVisualStyleBackColor = True
        '
        'rbLSB11
        '
        Me.rbLSB11.AutoSize = True
        Me.rbLSB11.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB11.Name = "rbLSB11"
        Me.rbLSB11.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB11.TabIndex = 0
        Me.rbLSB11.TabStop = True
        Me.rbLSB11.Text = "LSB"
        Me.rbLSB11.UseVisualStyleBackColor = True
        '
        'lbl11
        '
        Me.lbl11.AutoSize = True
        Me.lbl11.Location = New System.Drawing.Point(13, 415)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(21, 13)
        Me.lbl11.TabIndex = 38
        Me.lbl11.Text = "2m"
        '
        'txt12
        '
        Me.txt12.Location = New System.Drawing.Point(58, 446)
        Me.txt12.Name = "txt12"
        Me.txt12.Size = New System.Drawing.Size(100, 20)
        Me.txt12.TabIndex = 43
        '
        'gb12
        '
        Me.gb12.Controls.Add(Me.rbUSB12)
        Me.gb12.Controls.Add(Me.rbLSB12)
        Me.gb12.Location = New System.Drawing.Point(181, 440)
        Me.gb12.Name = "gb12"
        Me.gb12.Size = New System.Drawing.Size(109, 28)
        Me.gb12.TabIndex = 42
        Me.gb12.TabStop = False
        '
        'rbUSB12
        '
        Me.rbUSB12.AutoSize = True
        Me.rbUSB12.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB12.Name = "rbUSB12"
        Me.rbUSB12.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB12.TabIndex = 1
        Me.rbUSB12.TabStop = True
        Me.rbUSB12.Text = "USB"
        Me.rbUSB12.UseVisualStyleBackColor = True
        '
        'rbLSB12
        '
        Me.rbLSB12.AutoSize = True
        Me.rbLSB12.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB12.Name = "rbLSB12"
        Me.rbLSB12.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB12.TabIndex = 0
        Me.rbLSB12.TabStop = True
        Me.rbLSB12.Text = "LSB"
        Me.rbLSB12.UseVisualStyleBackColor = True
        '
        'lbl12
        '
        Me.lbl12.AutoSize = True
        Me.lbl12.Location = New System.Drawing.Point(13, 449)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(33, 13)
        Me.lbl12.TabIndex = 41
        Me.lbl12.Text = "70cm"
        '
        'lblTone
        '
        Me.lblTone.AutoSize = True
        Me.lblTone.Location = New System.Drawing.Point(306, 13)
        Me.lblTone.Name = "lblTone"
        Me.lblTone.Size = New System.Drawing.Size(35, 13)
        Me.lblTone.TabIndex = 44
        Me.lblTone.Text = "Tone:"
        '
        'cbTone0
        '
        Me.cbTone0.AutoSize = True
        Me.cbTone0.Location = New System.Drawing.Point(309, 38)
        Me.cbTone0.Name = "cbTone0"
        Me.cbTone0.Size = New System.Drawing.Size(15, 14)
        Me.cbTone0.TabIndex = 45
        Me.cbTone0.UseVisualStyleBackColor = True
        '
        'cbTone1
        '
        Me.cbTone1.AutoSize = True
        Me.cbTone1.Location = New System.Drawing.Point(309, 73)
        Me.cbTone1.Name = "cbTone1"
        Me.cbTone1.Size = New System.Drawing.Size(15, 14)
        Me.cbTone1.TabIndex = 46
        Me.cbTone1.UseVisualStyleBackColor = True
        '
        'cbTone3
        '
        Me.cbTone3.AutoSize = True
        Me.cbTone3.Location = New System.Drawing.Point(309, 143)
        Me.cbTone3.Name = "cbTone3"
        Me.cbTone3.Size = New System.Drawing.Size(15, 14)
        Me.cbTone3.TabIndex = 47
        Me.cbTone3.UseVisualStyleBackColor = True
        '
        'cbTone4
        '
        Me.cbTone4.AutoSize = True
        Me.cbTone4.Location = New System.Drawing.Point(309, 177)
        Me.cbTone4.Name = "cbTone4"
        Me.cbTone4.Size = New System.Drawing.Size(15, 14)
        Me.cbTone4.TabIndex = 48
        Me.cbTone4.UseVisualStyleBackColor = True
        '
        'cbTone5
        '
        Me.cbTone5.AutoSize = True
        Me.cbTone5.Location = New System.Drawing.Point(309, 211)
        Me.cbTone5.Name = "cbTone5"
        Me.cbTone5.Size = New System.Drawing.Size(15, 14)
        Me.cbTone5.TabIndex = 49
        Me.cbTone5.UseVisualStyleBackColor = True
        '
        'cbTone6
        '
        Me.cbTone6.AutoSize = True
        Me.cbTone6.Location = New System.Drawing.Point(309, 245)
        Me.cbTone6.Name = "cbTone6"
        Me.cbTone6.Size = New System.Drawing.Size(15, 14)
        Me.cbTone6.TabIndex = 50
        Me.cbTone6.UseVisualStyleBackColor = True
        '
        'cbTone7
        '
        Me.cbTone7.AutoSize = True
        Me.cbTone7.Location = New System.Drawing.Point(309, 279)
        Me.cbTone7.Name = "cbTone7"
        Me.cbTone7.Size = New System.Drawing.Size(15, 14)
        Me.cbTone7.TabIndex = 51
        Me.cbTone7.UseVisualStyleBackColor = True
        '
        'cbTone8
        '
        Me.cbTone8.AutoSize = True
        Me.cbTone8.Location = New System.Drawing.Point(309, 313)
        Me.cbTone8.Name = "cbTone8"
        Me.cbTone8.Size = New System.Drawing.Size(15, 14)
        Me.cbTone8.TabIndex = 52
        Me.cbTone8.UseVisualStyleBackColor = True
        '
        'cbTone9
        '
        Me.cbTone9.AutoSize = True
        Me.cbTone9.Location = New System.Drawing.Point(309, 347)
        Me.cbTone9.Name = "cbTone9"
        Me.cbTone9.Size = New System.Drawing.Size(15, 14)
        Me.cbTone9.TabIndex = 53
        Me.cbTone9.UseVisualStyleBackColor = True
        '
        'cbTone10
        '
        Me.cbTone10.AutoSize = True
        Me.cbTone10.Location = New System.Drawing.Point(309, 381)
        Me.cbTone10.Name = "cbTone10"
        Me.cbTone10.Size = New System.Drawing.Size(15, 14)
        Me.cbTone10.TabIndex = 54
        Me.cbTone10.UseVisualStyleBackColor = True
        '
        'cbTone11
        '
        Me.cbTone11.AutoSize = True
        Me.cbTone11.Location = New System.Drawing.Point(309, 415)
        Me.cbTone11.Name = "cbTone11"
        Me.cbTone11.Size = New System.Drawing.Size(15, 14)
        Me.cbTone11.TabIndex = 55
        Me.cbTone11.UseVisualStyleBackColor = True
        '
        'cbTone12
        '
        Me.cbTone12.AutoSize = True
        Me.cbTone12.Location = New System.Drawing.Point(309, 449)
        Me.cbTone12.Name = "cbTone12"
        Me.cbTone12.Size = New System.Drawing.Size(15, 14)
        Me.cbTone12.TabIndex = 56
        Me.cbTone12.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(248, 483)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 57
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(167, 482)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 58
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(12, 108)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(27, 13)
        Me.lbl2.TabIndex = 59
        Me.lbl2.Text = "60m"
        '
        'txt2
        '
        Me.txt2.Location = New System.Drawing.Point(58, 105)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(100, 20)
        Me.txt2.TabIndex = 60
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.rbUSB2)
        Me.gb2.Controls.Add(Me.rbLSB2)
        Me.gb2.Location = New System.Drawing.Point(181, 99)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(109, 28)
        Me.gb2.TabIndex = 61
        Me.gb2.TabStop = False
        '
        'rbUSB2
        '
        Me.rbUSB2.AutoSize = True
        Me.rbUSB2.Location = New System.Drawing.Point(58, 7)
        Me.rbUSB2.Name = "rbUSB2"
        Me.rbUSB2.Size = New System.Drawing.Size(47, 17)
        Me.rbUSB2.TabIndex = 1
        Me.rbUSB2.TabStop = True
        Me.rbUSB2.Text = "USB"
        Me.rbUSB2.UseVisualStyleBackColor = True
        '
        'rbLSB2
        '
        Me.rbLSB2.AutoSize = True
        Me.rbLSB2.Location = New System.Drawing.Point(7, 7)
        Me.rbLSB2.Name = "rbLSB2"
        Me.rbLSB2.Size = New System.Drawing.Size(45, 17)
        Me.rbLSB2.TabIndex = 0
        Me.rbLSB2.TabStop = True
        Me.rbLSB2.Text = "LSB"
        Me.rbLSB2.UseVisualStyleBackColor = True
        '
        'cbTone2
        '
        Me.cbTone2.AutoSize = True
        Me.cbTone2.Location = New System.Drawing.Point(309, 108)
        Me.cbTone2.Name = "cbTone2"
        Me.cbTone2.Size = New System.Drawing.Size(15, 14)
        Me.cbTone2.TabIndex = 62
        Me.cbTone2.UseVisualStyleBackColor = True
        '
        'BandConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 515)
        Me.Controls.Add(Me.cbTone2)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cbTone12)
        Me.Controls.Add(Me.cbTone11)
        Me.Controls.Add(Me.cbTone10)
        Me.Controls.Add(Me.cbTone9)
        Me.Controls.Add(Me.cbTone8)
        Me.Controls.Add(Me.cbTone7)
        Me.Controls.Add(Me.cbTone6)
        Me.Controls.Add(Me.cbTone5)
        Me.Controls.Add(Me.cbTone4)
        Me.Controls.Add(Me.cbTone3)
        Me.Controls.Add(Me.cbTone1)
        Me.Controls.Add(Me.cbTone0)
        Me.Controls.Add(Me.lblTone)
        Me.Controls.Add(Me.txt12)
        Me.Controls.Add(Me.gb12)
        Me.Controls.Add(Me.lbl12)
        Me.Controls.Add(Me.txt11)
        Me.Controls.Add(Me.gb11)
        Me.Controls.Add(Me.lbl11)
        Me.Controls.Add(Me.txt10)
        Me.Controls.Add(Me.gb10)
        Me.Controls.Add(Me.lbl10)
        Me.Controls.Add(Me.txt9)
        Me.Controls.Add(Me.gb9)
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.txt8)
        Me.Controls.Add(Me.gb8)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.txt7)
        Me.Controls.Add(Me.gb7)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.txt6)
        Me.Controls.Add(Me.gb6)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.txt5)
        Me.Controls.Add(Me.gb5)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.txt4)
        Me.Controls.Add(Me.gb4)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.txt3)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.txt0)
        Me.Controls.Add(Me.gb0)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.lblFrequency)
        Me.Controls.Add(Me.lblBand)
        Me.Controls.Add(Me.lbl0)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBandConfiguraton"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Band Configuraton"
        Me.gb0.ResumeLayout(False)
        Me.gb0.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.gb4.ResumeLayout(False)
        Me.gb4.PerformLayout()
        Me.gb5.ResumeLayout(False)
        Me.gb5.PerformLayout()
        Me.gb6.ResumeLayout(False)
        Me.gb6.PerformLayout()
        Me.gb7.ResumeLayout(False)
        Me.gb7.PerformLayout()
        Me.gb8.ResumeLayout(False)
        Me.gb8.PerformLayout()
        Me.gb9.ResumeLayout(False)
        Me.gb9.PerformLayout()
        Me.gb10.ResumeLayout(False)
        Me.gb10.PerformLayout()
        Me.gb11.ResumeLayout(False)
        Me.gb11.PerformLayout()
        Me.gb12.ResumeLayout(False)
        Me.gb12.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lbl0 As System.Windows.Forms.Label
    Private WithEvents lblBand As System.Windows.Forms.Label
    Private WithEvents lblFrequency As System.Windows.Forms.Label
    Private WithEvents lblMode As System.Windows.Forms.Label
    Private WithEvents gb0 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB0 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB0 As System.Windows.Forms.RadioButton
    Private WithEvents txt0 As System.Windows.Forms.TextBox
    Private WithEvents txt1 As System.Windows.Forms.TextBox
    Private WithEvents gb1 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB1 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB1 As System.Windows.Forms.RadioButton
    Private WithEvents lbl1 As System.Windows.Forms.Label
    Private WithEvents txt3 As System.Windows.Forms.TextBox
    Private WithEvents gb3 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB3 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB3 As System.Windows.Forms.RadioButton
    Private WithEvents lbl3 As System.Windows.Forms.Label
    Private WithEvents txt4 As System.Windows.Forms.TextBox
    Private WithEvents gb4 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB4 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB4 As System.Windows.Forms.RadioButton
    Private WithEvents lbl4 As System.Windows.Forms.Label
    Private WithEvents txt5 As System.Windows.Forms.TextBox
    Private WithEvents gb5 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB5 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB5 As System.Windows.Forms.RadioButton
    Private WithEvents lbl5 As System.Windows.Forms.Label
    Private WithEvents txt6 As System.Windows.Forms.TextBox
    Private WithEvents gb6 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB6 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB6 As System.Windows.Forms.RadioButton
    Private WithEvents lbl6 As System.Windows.Forms.Label
    Private WithEvents txt7 As System.Windows.Forms.TextBox
    Private WithEvents gb7 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB7 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB7 As System.Windows.Forms.RadioButton
    Private WithEvents lbl7 As System.Windows.Forms.Label
    Private WithEvents txt8 As System.Windows.Forms.TextBox
    Private WithEvents gb8 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB8 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB8 As System.Windows.Forms.RadioButton
    Private WithEvents lbl8 As System.Windows.Forms.Label
    Private WithEvents txt9 As System.Windows.Forms.TextBox
    Private WithEvents gb9 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB9 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB9 As System.Windows.Forms.RadioButton
    Private WithEvents lbl9 As System.Windows.Forms.Label
    Private WithEvents txt10 As System.Windows.Forms.TextBox
    Private WithEvents gb10 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB10 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB10 As System.Windows.Forms.RadioButton
    Private WithEvents lbl10 As System.Windows.Forms.Label
    Private WithEvents txt11 As System.Windows.Forms.TextBox
    Private WithEvents gb11 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB11 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB11 As System.Windows.Forms.RadioButton
    Private WithEvents lbl11 As System.Windows.Forms.Label
    Private WithEvents txt12 As System.Windows.Forms.TextBox
    Private WithEvents gb12 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB12 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB12 As System.Windows.Forms.RadioButton
    Private WithEvents lbl12 As System.Windows.Forms.Label
    Private WithEvents lblTone As System.Windows.Forms.Label
    Private WithEvents cbTone0 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone1 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone3 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone4 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone5 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone6 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone7 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone8 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone9 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone10 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone11 As System.Windows.Forms.CheckBox
    Private WithEvents cbTone12 As System.Windows.Forms.CheckBox
    Private WithEvents btnSave As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents lbl2 As System.Windows.Forms.Label
    Private WithEvents txt2 As System.Windows.Forms.TextBox
    Private WithEvents gb2 As System.Windows.Forms.GroupBox
    Private WithEvents rbUSB2 As System.Windows.Forms.RadioButton
    Private WithEvents rbLSB2 As System.Windows.Forms.RadioButton
    Private WithEvents cbTone2 As System.Windows.Forms.CheckBox
End Class
