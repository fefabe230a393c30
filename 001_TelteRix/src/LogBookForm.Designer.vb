<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogBookForm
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogBookForm))
        Me.LogBookGrid = New System.Windows.Forms.DataGridView
        Me.QSODATE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TIMEON = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.METERBAND = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DATAMODE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.[CALL] = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HisNAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.QTH = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RST_RCVD = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RST_SENT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TX_PWR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COMMENT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.STATE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CNTY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GRIDSQUARE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IOTA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SRX_STRING = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.STX_STRING = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CQZ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ITUZ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.QSL_VIA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NOTES = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FREQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COUNTRY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmsLogbook = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmExport = New System.Windows.Forms.ToolStripMenuItem
        Me.LogBookBinding = New System.Windows.Forms.BindingSource(Me.components)
        Me.LogBookData = New TelteRix.calritraDataSet
        Me.LogBookNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.CountLabel = New System.Windows.Forms.ToolStripLabel
        Me.MoveLastButton = New System.Windows.Forms.ToolStripButton
        Me.MoveNextButton = New System.Windows.Forms.ToolStripButton
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.PositionBox = New System.Windows.Forms.ToolStripTextBox
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.MovePreviousButton = New System.Windows.Forms.ToolStripButton
        Me.MoveFirstButton = New System.Windows.Forms.ToolStripButton
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AddNewButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton
        Me.tsbPrintPreview = New System.Windows.Forms.ToolStripButton
        Me.SaveButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewCompleteLogButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tstbCallsign = New System.Windows.Forms.ToolStripTextBox
        Me.tslSearch = New System.Windows.Forms.ToolStripLabel
        Me.QsoDateRawColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TimeOnRawColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BandRawColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModeRawColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.Repository = New LogBookRepository
        Me.LogBookAccess = New DataTableAdapter
        CType(Me.LogBookGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsLogbook.SuspendLayout()
        CType(Me.LogBookBinding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogBookData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogBookNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LogBookNavigator.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogBookGrid
        '
        Me.LogBookGrid.AllowUserToAddRows = False
        Me.LogBookGrid.AllowUserToDeleteRows = False
        Me.LogBookGrid.AllowUserToOrderColumns = True
        Me.LogBookGrid.AllowUserToResizeRows = False
        Me.LogBookGrid.AutoGenerateColumns = False
        Me.LogBookGrid.BackgroundColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LogBookGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.LogBookGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LogBookGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.QSODATE, Me.TIMEON, Me.METERBAND, Me.DATAMODE, Me.[CALL], Me.HisNAME, Me.QTH, Me.RST_RCVD, Me.RST_SENT, Me.TX_PWR, Me.COMMENT, Me.ID, Me.STATE, Me.CNTY, Me.GRIDSQUARE, Me.IOTA, Me.SRX_STRING, Me.STX_STRING, Me.CQZ, Me.ITUZ, Me.QSL_VIA, Me.NOTES, Me.FREQ, Me.COUNTRY})
        Me.LogBookGrid.ContextMenuStrip = Me.cmsLogbook
        Me.LogBookGrid.DataSource = Me.LogBookBinding
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LogBookGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.LogBookGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogBookGrid.Location = New System.Drawing.Point(0, 0)
        Me.LogBookGrid.Name = "dgvLogBook"
        Me.LogBookGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LogBookGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.LogBookGrid.RowHeadersVisible = False
        Me.LogBookGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LogBookGrid.Size = New System.Drawing.Size(832, 341)
        Me.LogBookGrid.TabIndex = 0
        '
        'QSODATE
        '
        Me.QSODATE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.QSODATE.DataPropertyName = "QSO_DATE"
        Me.QSODATE.HeaderText = "DATE"
        Me.QSODATE.MaxInputLength = 50
        Me.QSODATE.MinimumWidth = 75
        Me.QSODATE.Name = "QSODATE"
        Me.QSODATE.Width = 75
        '
        'TIMEON
        '
        Me.TIMEON.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TIMEON.DataPropertyName = "TIME_ON"
        Me.TIMEON.HeaderText = "TIME"
        Me.TIMEON.MaxInputLength = 50
        Me.TIMEON.MinimumWidth = 60
        Me.TIMEON.Name = "TIMEON"
        Me.TIMEON.Width = 60
        '
        'METERBAND
        '
        Me.METERBAND.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.METERBAND.DataPropertyName = "BAND"
        Me.METERBAND.HeaderText = "BAND"
        Me.METERBAND.MaxInputLength = 10
        Me.METERBAND.MinimumWidth = 40
        Me.METERBAND.Name = "METERBAND"
        Me.METERBAND.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.METERBAND.Width = 40
        '
        'DATAMODE
        '
        Me.DATAMODE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DATAMODE.DataPropertyName = "MODE"
        Me.DATAMODE.HeaderText = "MODE"
        Me.DATAMODE.MaxInputLength = 10
        Me.DATAMODE.MinimumWidth = 40
        Me.DATAMODE.Name = "DATAMODE"
        Me.DATAMODE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DATAMODE.Width = 40
        '
        'CALL
        '
        Me.[CALL].AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.[CALL].DataPropertyName = "CALL"
        Me.[CALL].HeaderText = "CALL"
        Me.[CALL].MaxInputLength = 50
        Me.[CALL].MinimumWidth = 80
        Me.[CALL].Name = "CALL"
        Me.[CALL].Width = 80
        '
        'HisNAME
        '
        Me.HisNAME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.HisNAME.DataPropertyName = "NAME"
        Me.HisNAME.HeaderText = "NAME"
        Me.HisNAME.MaxInputLength = 50
        Me.HisNAME.MinimumWidth = 80
        Me.HisNAME.Name = "HisNAME"
        Me.HisNAME.Width = 80
        '
        'QTH
        '
        Me.QTH.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.QTH.DataPropertyName = "QTH"
        Me.QTH.HeaderText = "QTH"
        Me.QTH.MaxInputLength = 50
        Me.QTH.MinimumWidth = 100
        Me.QTH.Name = "QTH"
        '
        'RST_RCVD
        '
        Me.RST_RCVD.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.RST_RCVD.DataPropertyName = "RST_RCVD"
        Me.RST_RCVD.HeaderText = "RECD"
        Me.RST_RCVD.MaxInputLength = 50
        Me.RST_RCVD.MinimumWidth = 45
        Me.RST_RCVD.Name = "RST_RCVD"
        Me.RST_RCVD.Width = 45
        '
        'RST_SENT
        '
        Me.RST_SENT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.RST_SENT.DataPropertyName = "RST_SENT"
        Me.RST_SENT.HeaderText = "SENT"
        Me.RST_SENT.MaxInputLength = 50
        Me.RST_SENT.MinimumWidth = 45
        Me.RST_SENT.Name = "RST_SENT"
        Me.RST_SENT.Width = 45
        '
        'TX_PWR
        '
        Me.TX_PWR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TX_PWR.DataPropertyName = "TX_PWR"
        Me.TX_PWR.HeaderText = "TX_PWR"
        Me.TX_PWR.MaxInputLength = 50
        Me.TX_PWR.MinimumWidth = 65
        Me.TX_PWR.Name = "TX_PWR"
        Me.TX_PWR.Width = 65
        '
        'COMMENT
        '
        Me.COMMENT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.COMMENT.DataPropertyName = "COMMENT"
        Me.COMMENT.HeaderText = "COMMENT"
        Me.COMMENT.MaxInputLength = 250
        Me.COMMENT.MinimumWidth = 88
        Me.COMMENT.Name = "COMMENT"
        Me.COMMENT.Width = 88
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'STATE
        '
        Me.STATE.DataPropertyName = "STATE"
        Me.STATE.HeaderText = "STATE"
        Me.STATE.MaxInputLength = 50
        Me.STATE.Name = "STATE"
        '
        'CNTY
        '
        Me.CNTY.DataPropertyName = "CNTY"
        Me.CNTY.HeaderText = "COUNTY"
        Me.CNTY.MaxInputLength = 50
        Me.CNTY.Name = "CNTY"
        '
        'GRIDSQUARE
        '
        Me.GRIDSQUARE.DataPropertyName = "GRIDSQUARE"
        Me.GRIDSQUARE.HeaderText = "GRID"
        Me.GRIDSQUARE.MaxInputLength = 6
        Me.GRIDSQUARE.Name = "GRIDSQUARE"
        '
        'IOTA
        '
        Me.IOTA.DataPropertyName = "IOTA"
        Me.IOTA.HeaderText = "IOTA"
        Me.IOTA.MaxInputLength = 10
        Me.IOTA.Name = "IOTA"
        '
        'SRX_STRING
        '
        Me.SRX_STRING.DataPropertyName = "SRX_STRING"
        Me.SRX_STRING.HeaderText = "RX SER NR"
        Me.SRX_STRING.MaxInputLength = 50
        Me.SRX_STRING.Name = "SRX_STRING"
        '
        'STX_STRING
        '
        Me.STX_STRING.DataPropertyName = "STX_STRING"
        Me.STX_STRING.HeaderText = "TX SER NR"
        Me.STX_STRING.MaxInputLength = 50
        Me.STX_STRING.Name = "STX_STRING"
        '
        'CQZ
        '
        Me.CQZ.DataPropertyName = "CQZ"
        Me.CQZ.HeaderText = "CQZ"
        Me.CQZ.MaxInputLength = 2
        Me.CQZ.Name = "CQZ"
        '
        'ITUZ
        '
        Me.ITUZ.DataPropertyName = "ITUZ"
        Me.ITUZ.HeaderText = "ITUZ"
        Me.ITUZ.MaxInputLength = 3
        Me.ITUZ.Name = "ITUZ"
        '
        'QSL_VIA
        '
        Me.QSL_VIA.DataPropertyName = "QSL_VIA"
        Me.QSL_VIA.HeaderText = "QSL_VIA"
        Me.QSL_VIA.MaxInputLength = 50
        Me.QSL_VIA.MinimumWidth = 57
        Me.QSL_VIA.Name = "QSL_VIA"
        Me.QSL_VIA.Width = 57
        '
        'NOTES
        '
        Me.NOTES.DataPropertyName = "NOTES"
        Me.NOTES.HeaderText = "NOTES"
        Me.NOTES.MaxInputLength = 250
        Me.NOTES.Name = "NOTES"
        '
        'FREQ
        '
        Me.FREQ.DataPropertyName = "FREQ"
        Me.FREQ.HeaderText = "FREQ"
        Me.FREQ.MaxInputLength = 50
        Me.FREQ.Name = "FREQ"
        '
        'COUNTRY
        '
        Me.COUNTRY.DataPropertyName = "COUNTRY"
        Me.COUNTRY.HeaderText = "COUNTRY"
        Me.COUNTRY.Name = "COUNTRY"
        '
        'cmsLogbook
        '
        Me.cmsLogbook.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExport})
        Me.cmsLogbook.Name = "cmsLogbook"
        Me.cmsLogbook.Size = New System.Drawing.Size(224, 48)
        '
        'tsmExport
        '
        Me.tsmExport.Name = "tsmExport"
        Me.tsmExport.Size = New System.Drawing.Size(223, 22)
        Me.tsmExport.Text = "Export selected rows to ADIF"
        '
        'LogBookBinding
        '
        Me.LogBookBinding.DataMember = "LogBook"
        Me.LogBookBinding.DataSource = Me.LogBookData
        '
        'LogBookData
        '
        Me.LogBookData.DataSetName = "calritraDataSet"
        Me.LogBookData.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'LogBookNavigator
        '
        Me.LogBookNavigator.AddNewItem = Nothing
        Me.LogBookNavigator.BindingSource = Me.LogBookBinding
        Me.LogBookNavigator.CountItem = Me.CountLabel
        Me.LogBookNavigator.DeleteItem = Nothing
        Me.LogBookNavigator.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LogBookNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveLastButton, Me.MoveNextButton, Me.FirstSeparator, Me.CountLabel, Me.PositionBox, Me.SecondSeparator, Me.MovePreviousButton, Me.MoveFirstButton, Me.ThirdSeparator, Me.AddNewButton, Me.DeleteButton, Me.tsbPrintPreview, Me.SaveButton, Me.toolStripSeparator1, Me.ViewCompleteLogButton, Me.toolStripSeparator2, Me.tstbCallsign, Me.tslSearch})
        Me.LogBookNavigator.Location = New System.Drawing.Point(0, 341)
        Me.LogBookNavigator.MoveFirstItem = Me.MoveFirstButton
        Me.LogBookNavigator.MoveLastItem = Me.MoveLastButton
        Me.LogBookNavigator.MoveNextItem = Me.MoveNextButton
        Me.LogBookNavigator.MovePreviousItem = Me.MovePreviousButton
        Me.LogBookNavigator.Name = "bnLogBookNavigator"
        Me.LogBookNavigator.PositionItem = Me.PositionBox
        Me.LogBookNavigator.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LogBookNavigator.Size = New System.Drawing.Size(832, 25)
        Me.LogBookNavigator.TabIndex = 1
        Me.LogBookNavigator.Text = "BindingNavigator1"
        '
        'CountLabel
        '
        Me.CountLabel.Name = "BindingNavigatorCountItem"
        Me.CountLabel.Size = New System.Drawing.Size(35, 22)
        Me.CountLabel.Text = "of {0}"
        Me.CountLabel.ToolTipText = "Total number of items"
        '
        'MoveLastButton
        '
        Me.MoveLastButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveLastButton.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.MoveLastButton.Name = "BindingNavigatorMoveLastItem"
        Me.MoveLastButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveLastButton.Text = "Move last"
        '
        'MoveNextButton
        '
        Me.MoveNextButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveNextButton.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.MoveNextButton.Name = "BindingNavigatorMoveNextItem"
        Me.MoveNextButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveNextButton.Text = "Move next"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "BindingNavigatorSeparator"
        Me.FirstSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'PositionBox
        '
        Me.PositionBox.AccessibleName = "Position"
        Me.PositionBox.AutoSize = False
        Me.PositionBox.Name = "BindingNavigatorPositionItem"
        Me.PositionBox.Size = New System.Drawing.Size(50, 21)
        Me.PositionBox.Text = "0"
        Me.PositionBox.ToolTipText = "Current position"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "BindingNavigatorSeparator1"
        Me.SecondSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'MovePreviousButton
        '
        Me.MovePreviousButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MovePreviousButton.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.MovePreviousButton.Name = "BindingNavigatorMovePreviousItem"
        Me.MovePreviousButton.Size = New System.Drawing.Size(23, 22)
        Me.MovePreviousButton.Text = "Move previous"
        '
        'MoveFirstButton
        '
        Me.MoveFirstButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveFirstButton.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.MoveFirstButton.Name = "BindingNavigatorMoveFirstItem"
        Me.MoveFirstButton.Size = New System.Drawing.Size(23, 22)
        Me.MoveFirstButton.Text = "Move first"
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "BindingNavigatorSeparator2"
        Me.ThirdSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'AddNewButton
        '
        Me.AddNewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddNewButton.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.AddNewButton.Name = "BindingNavigatorAddNewItem"
        Me.AddNewButton.RightToLeftAutoMirrorImage = True
        Me.AddNewButton.Size = New System.Drawing.Size(23, 22)
        Me.AddNewButton.Text = "Add new"
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.DeleteButton.Name = "BindingNavigatorDeleteItem"
        Me.DeleteButton.RightToLeftAutoMirrorImage = True
        Me.DeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButton.Text = "Delete"
        '
        'tsbPrintPreview
        '
        Me.tsbPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintPreview.Image = CType(resources.GetObject("tsbPrintPreview.Image"), System.Drawing.Image)
        Me.tsbPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintPreview.Name = "tsbPrintPreview"
        Me.tsbPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintPreview.Text = "Print logbook"
        '
        'SaveButton
        '
        Me.SaveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveButton.Enabled = False
        Me.SaveButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveButton.Name = "SaveToolStripButton"
        Me.SaveButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveButton.Text = "&Save"
        Me.SaveButton.Visible = False
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ViewCompleteLogButton
        '
        Me.ViewCompleteLogButton.Enabled = False
        Me.ViewCompleteLogButton.Image = CType(resources.GetObject("tsbViewCompleteLog.Image"), System.Drawing.Image)
        Me.ViewCompleteLogButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ViewCompleteLogButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ViewCompleteLogButton.Name = "tsbViewCompleteLog"
        Me.ViewCompleteLogButton.Size = New System.Drawing.Size(130, 22)
        Me.ViewCompleteLogButton.Text = "View Complete Log"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tstbCallsign
        '
        Me.tstbCallsign.Name = "tstbCallsign"
        Me.tstbCallsign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tstbCallsign.Size = New System.Drawing.Size(100, 25)
        '
        'tslSearch
        '
        Me.tslSearch.Name = "tslSearch"
        Me.tslSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslSearch.Size = New System.Drawing.Size(45, 22)
        Me.tslSearch.Text = "Search:"
        '
        'QsoDateRawColumn
        '
        Me.QsoDateRawColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.QsoDateRawColumn.DataPropertyName = "QSO_DATE"
        Me.QsoDateRawColumn.HeaderText = "QSO_DATE"
        Me.QsoDateRawColumn.MinimumWidth = 70
        Me.QsoDateRawColumn.Name = "QSO_DATE"
        Me.QsoDateRawColumn.Width = 70
        '
        'TimeOnRawColumn
        '
        Me.TimeOnRawColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TimeOnRawColumn.DataPropertyName = "TIME_ON"
        Me.TimeOnRawColumn.HeaderText = "TIME_ON"
        Me.TimeOnRawColumn.MinimumWidth = 60
        Me.TimeOnRawColumn.Name = "TIME_ON"
        Me.TimeOnRawColumn.Width = 60
        '
        'BandRawColumn
        '
        Me.BandRawColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BandRawColumn.DataPropertyName = "BAND"
        Me.BandRawColumn.HeaderText = "BAND"
        Me.BandRawColumn.MinimumWidth = 40
        Me.BandRawColumn.Name = "BAND"
        Me.BandRawColumn.Width = 40
        '
        'ModeRawColumn
        '
        Me.ModeRawColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ModeRawColumn.DataPropertyName = "MODE"
        Me.ModeRawColumn.HeaderText = "MODE"
        Me.ModeRawColumn.MinimumWidth = 50
        Me.ModeRawColumn.Name = "MODE"
        Me.ModeRawColumn.Width = 50
        '
        'Repository
        '
        Me.Repository.SetClearBeforeFill(True)
        '
        'LogBookAccess
        '
        Me.LogBookAccess.SetClearBeforeFill(True)
        '
        'LogBookForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 366)
        Me.Controls.Add(Me.LogBookGrid)
        Me.Controls.Add(Me.LogBookNavigator)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLogBook"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Log Book"
        CType(Me.LogBookGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsLogbook.ResumeLayout(False)
        CType(Me.LogBookBinding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogBookData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogBookNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LogBookNavigator.ResumeLayout(False)
        Me.LogBookNavigator.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogBookData As TelteRix.calritraDataSet
    Friend WithEvents Repository As LogBookRepository
    Friend WithEvents LogBookGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LogBookBinding As System.Windows.Forms.BindingSource
    Friend WithEvents LogBookNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents AddNewButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CountLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveLastButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveNextButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PositionBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MovePreviousButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveFirstButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewCompleteLogButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents QsoDateRawColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeOnRawColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BandRawColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModeRawColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tstbCallsign As System.Windows.Forms.ToolStripTextBox
    Private WithEvents tslSearch As System.Windows.Forms.ToolStripLabel
    Private WithEvents cmsLogbook As System.Windows.Forms.ContextMenuStrip
    Private WithEvents tsmExport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private WithEvents LogBookAccess As DataTableAdapter
    Private WithEvents tsbPrintPreview As System.Windows.Forms.ToolStripButton
    Private WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Private WithEvents QSODATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TIMEON As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents METERBAND As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DATAMODE As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents [CALL] As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents HisNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents QTH As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents RST_RCVD As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents RST_SENT As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TX_PWR As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents COMMENT As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents STATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CNTY As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents GRIDSQUARE As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents IOTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents SRX_STRING As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents STX_STRING As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CQZ As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ITUZ As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents QSL_VIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NOTES As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents FREQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents COUNTRY As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
