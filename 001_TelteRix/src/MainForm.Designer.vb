Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpTopicItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.MediaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediaPlayItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediaPauseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.FlipMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GridMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SizeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CropMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.EffectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransformMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrushMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.TreeOpenItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileFilterItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoLookupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LockOffsetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideToolbarItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpContentsItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileOpenItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilePasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileInfoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSortItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortAscItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SortDescItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowGridItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowRulerItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotePasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WrapMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListOpenItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListRenameItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListCopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListExportItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.NoteContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorThree = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PreviewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorFour = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoFrequencyButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorFive = New System.Windows.Forms.ToolStripSeparator()
        Me.LockTxButton = New System.Windows.Forms.ToolStripButton()
        Me.FollowCarrierButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorSix = New System.Windows.Forms.ToolStripSeparator()
        Me.ModeComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.FontCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolSeparatorSeven = New System.Windows.Forms.ToolStripSeparator()
        Me.BoldToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ItalicToolButton = New System.Windows.Forms.ToolStripButton()
        Me.UnderlineToolButton = New System.Windows.Forms.ToolStripButton()
        Me.AlignLeftToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorEight = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolButton = New System.Windows.Forms.ToolStripButton()
        Me.MainStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusFrequencyLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusFrameLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusFilterLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusVolumeLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusPathLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelTwo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusMessageLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusEncodingLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContentView = New TelteRix.DocumentView()
        Me.RightPane = New TelteRix.DocumentView()
        Me.DetailsView = New TelteRix.DocumentView()
        Me.ReceiveSplitPanel = New TelteRix.DocumentView()
        Me.DetailView = New TelteRix.DocumentView()
        Me.PreviewView = New TelteRix.DocumentView()
        Me.TimelineView = New TelteRix.DocumentView()
        Me.ThumbnailView = New TelteRix.DocumentView()
        Me.ProjectStoreField = New TelteRix.DoubleBufferedPanel()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.CallsignTextBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.OperatorNameBox = New System.Windows.Forms.TextBox()
        Me.DepthLabel = New System.Windows.Forms.Label()
        Me.DepthInput = New System.Windows.Forms.TextBox()
        Me.HeightLabel = New System.Windows.Forms.Label()
        Me.HeightInput = New System.Windows.Forms.TextBox()
        Me.WidthLabel = New System.Windows.Forms.Label()
        Me.WidthInput = New System.Windows.Forms.TextBox()
        Me.ModeLabel = New System.Windows.Forms.Label()
        Me.NoteInput = New System.Windows.Forms.TextBox()
        Me.ReplaceLabel = New System.Windows.Forms.Label()
        Me.ReplaceInput = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.LookupNameBox = New System.Windows.Forms.TextBox()
        Me.AuthorLabel = New System.Windows.Forms.Label()
        Me.AddressBox = New System.Windows.Forms.TextBox()
        Me.LocationLabel = New System.Windows.Forms.Label()
        Me.StateBox = New System.Windows.Forms.TextBox()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.TimeInput = New System.Windows.Forms.TextBox()
        Me.UrlLabel = New System.Windows.Forms.Label()
        Me.UrlInput = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordInput = New System.Windows.Forms.TextBox()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.GridSquareBox = New System.Windows.Forms.TextBox()
        Me.LicenseLabel = New System.Windows.Forms.Label()
        Me.DateInput = New System.Windows.Forms.TextBox()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.CommentInput = New System.Windows.Forms.TextBox()
        Me.KeywordLabel = New System.Windows.Forms.Label()
        Me.KeywordInput = New System.Windows.Forms.TextBox()
        Me.OffsetLabel = New System.Windows.Forms.Label()
        Me.BandComboBox = New System.Windows.Forms.ComboBox()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.SearchLabel = New System.Windows.Forms.Label()
        Me.LogoBox = New System.Windows.Forms.PictureBox()
        Me.LogBox = New System.Windows.Forms.RichTextBox()
        Me.OutputBox = New System.Windows.Forms.RichTextBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.PlayButton = New System.Windows.Forms.Button()
        Me.ZoomOutButton = New System.Windows.Forms.Button()
        Me.ZoomInButton = New System.Windows.Forms.Button()
        Me.RedoButton = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.AutoSaveCheck = New System.Windows.Forms.CheckBox()
        Me.FieldLabel14 = New System.Windows.Forms.Label()
        Me.NotesBox = New System.Windows.Forms.RichTextBox()
        Me.FieldLabel1 = New System.Windows.Forms.Label()
        Me.FieldLabel13 = New System.Windows.Forms.Label()
        Me.PreviewBox = New System.Windows.Forms.RichTextBox()
        Me.FieldLabel6 = New System.Windows.Forms.Label()
        Me.FieldLabel12 = New System.Windows.Forms.Label()
        Me.TemplateBox = New System.Windows.Forms.RichTextBox()
        Me.CallLabel = New System.Windows.Forms.Label()
        Me.FieldLabel11 = New System.Windows.Forms.Label()
        Me.FooterBox = New System.Windows.Forms.RichTextBox()
        Me.FieldLabel4 = New System.Windows.Forms.Label()
        Me.FieldLabel10 = New System.Windows.Forms.Label()
        Me.HeaderBox = New System.Windows.Forms.RichTextBox()
        Me.FieldLabel3 = New System.Windows.Forms.Label()
        Me.FieldLabel9 = New System.Windows.Forms.Label()
        Me.ResultBox = New System.Windows.Forms.RichTextBox()
        Me.FieldLabel2 = New System.Windows.Forms.Label()
        Me.FieldLabel8 = New System.Windows.Forms.Label()
        Me.QueryBox = New System.Windows.Forms.RichTextBox()
        Me.DistanceLabel = New System.Windows.Forms.Label()
        Me.FieldLabel7 = New System.Windows.Forms.Label()
        Me.ScriptBox = New System.Windows.Forms.RichTextBox()
        Me.FieldLabel15 = New System.Windows.Forms.Label()
        Me.ItemLabel8 = New System.Windows.Forms.Label()
        Me.EditorBox8 = New System.Windows.Forms.RichTextBox()
        Me.BearingLabel = New System.Windows.Forms.Label()
        Me.ItemLabel7 = New System.Windows.Forms.Label()
        Me.EditorBox7 = New System.Windows.Forms.RichTextBox()
        Me.ItemLabel12 = New System.Windows.Forms.Label()
        Me.ItemLabel6 = New System.Windows.Forms.Label()
        Me.EditorBox6 = New System.Windows.Forms.RichTextBox()
        Me.ItemLabel14 = New System.Windows.Forms.Label()
        Me.ItemLabel5 = New System.Windows.Forms.Label()
        Me.EditorBox5 = New System.Windows.Forms.RichTextBox()
        Me.ItemLabel15 = New System.Windows.Forms.Label()
        Me.ItemLabel4 = New System.Windows.Forms.Label()
        Me.EditorBox4 = New System.Windows.Forms.RichTextBox()
        Me.ElevationLabel = New System.Windows.Forms.Label()
        Me.ItemLabel3 = New System.Windows.Forms.Label()
        Me.EditorBox3 = New System.Windows.Forms.RichTextBox()
        Me.ItemLabel9 = New System.Windows.Forms.Label()
        Me.ItemLabel2 = New System.Windows.Forms.Label()
        Me.EditorBox2 = New System.Windows.Forms.RichTextBox()
        Me.ItemLabel11 = New System.Windows.Forms.Label()
        Me.ItemLabel1 = New System.Windows.Forms.Label()
        Me.EditorBox1 = New System.Windows.Forms.RichTextBox()
        Me.AzimuthLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.GeneralTab = New System.Windows.Forms.TabPage()
        Me.AdvancedTab = New System.Windows.Forms.TabPage()
        Me.ListTab = New System.Windows.Forms.TabPage()
        Me.GeneralNameLabel = New System.Windows.Forms.Label()
        Me.GeneralTypeLabel = New System.Windows.Forms.Label()
        Me.GeneralSizeLabel = New System.Windows.Forms.Label()
        Me.TuningTrackBar = New System.Windows.Forms.TrackBar()
        Me.CarrierTrackBar = New System.Windows.Forms.TrackBar()
        Me.BrightnessTrack = New System.Windows.Forms.TrackBar()
        Me.AdvancedLabelFour = New System.Windows.Forms.Label()
        Me.FrequencyLabel = New System.Windows.Forms.Label()
        Me.AdvancedLabelTwo = New System.Windows.Forms.Label()
        Me.AdvancedLabelThree = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.GroupButtonOne = New System.Windows.Forms.Button()
        Me.GroupButtonTwo = New System.Windows.Forms.Button()
        Me.GroupButtonThree = New System.Windows.Forms.Button()
        Me.GroupButtonFour = New System.Windows.Forms.Button()
        Me.CallsignListBox = New System.Windows.Forms.ListBox()
        Me.ListUpButton = New System.Windows.Forms.Button()
        Me.ListRemoveButton = New System.Windows.Forms.Button()
        Me.ActiveRadio = New AxMMVARILib.AxMMVARI()
        Me.WaterfallView = New AxMMVARILib.AxXMMVView()
        Me.SpectrumView = New AxMMVARILib.AxXMMVView()
        Me.LevelControl = New AxMMVARILib.AxXMMVLvl()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.AnimationTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.SendTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.FrequencyTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.StatusTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip2 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip3 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip4 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip5 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip6 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip7 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip8 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip9 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.BearingLabelToolTip = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip11 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip12 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip13 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip14 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip15 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ButtonTip16 = New System.Windows.Forms.ToolTip(Me.Components)
        Me.AzimuthLabelToolTip = New System.Windows.Forms.ToolTip(Me.Components)
        Me.LoadWorker = New System.ComponentModel.BackgroundWorker()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.FontPicker = New System.Windows.Forms.FontDialog()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MainMenu.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.MainStatusStrip.SuspendLayout()
        Me.ContentView.Panel1.SuspendLayout()
        Me.ContentView.Panel2.SuspendLayout()
        Me.ContentView.SuspendLayout()
        Me.RightPane.Panel1.SuspendLayout()
        Me.RightPane.Panel2.SuspendLayout()
        Me.RightPane.SuspendLayout()
        Me.DetailsView.Panel1.SuspendLayout()
        Me.DetailsView.Panel2.SuspendLayout()
        Me.DetailsView.SuspendLayout()
        Me.ReceiveSplitPanel.Panel1.SuspendLayout()
        Me.ReceiveSplitPanel.Panel2.SuspendLayout()
        Me.ReceiveSplitPanel.SuspendLayout()
        Me.DetailView.Panel1.SuspendLayout()
        Me.DetailView.Panel2.SuspendLayout()
        Me.DetailView.SuspendLayout()
        Me.PreviewView.Panel1.SuspendLayout()
        Me.PreviewView.Panel2.SuspendLayout()
        Me.PreviewView.SuspendLayout()
        Me.TimelineView.Panel1.SuspendLayout()
        Me.TimelineView.Panel2.SuspendLayout()
        Me.TimelineView.SuspendLayout()
        Me.ThumbnailView.Panel1.SuspendLayout()
        Me.ThumbnailView.Panel2.SuspendLayout()
        Me.ThumbnailView.SuspendLayout()
        Me.ProjectStoreField.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.ListTab.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.TuningTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BrightnessTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.ViewMenuItem, Me.ToolsMenuItem, Me.OptionsMenuItem, Me.HelpMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(785, 24)
        Me.MainMenu.TabIndex = 0
        '
        'NewMenuItem
        '
        Me.NewMenuItem.Name = "NewMenuItem"
        Me.NewMenuItem.Text = "&Send File..."
        '
        'RecentMenuItem
        '
        Me.RecentMenuItem.Name = "RecentMenuItem"
        Me.RecentMenuItem.Text = "&Receive File..."
        '
        'FileSeparatorOne
        '
        Me.FileSeparatorOne.Name = "FileSeparatorOne"
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "ExportMenuItem"
        Me.ExportMenuItem.Text = "&Export ADIF..."
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.Name = "ImportMenuItem"
        Me.ImportMenuItem.Text = "&Import ADIF..."
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Name = "SaveAsMenuItem"
        Me.SaveAsMenuItem.Text = "Import &Prefix File..."
        '
        'FileSeparatorTwo
        '
        Me.FileSeparatorTwo.Name = "FileSeparatorTwo"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Text = "E&xit"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenuItem, Me.RecentMenuItem, Me.FileSeparatorOne, Me.ExportMenuItem, Me.ImportMenuItem, Me.SaveAsMenuItem, Me.FileSeparatorTwo, Me.ExitMenuItem})
        Me.FileMenuItem.Name = "FileMenuItem"
        Me.FileMenuItem.Text = "&File"
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = "CutMenuItem"
        Me.CutMenuItem.Text = "Clear &RX Text"
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Name = "UndoMenuItem"
        Me.UndoMenuItem.Text = "Clear &TX Text"
        '
        'EditSeparatorOne
        '
        Me.EditSeparatorOne.Name = "EditSeparatorOne"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Text = "&Copy TX Text"
        '
        'ReplaceMenuItem
        '
        Me.ReplaceMenuItem.Name = "ReplaceMenuItem"
        Me.ReplaceMenuItem.Text = "&Paste to TX"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.UndoMenuItem, Me.EditSeparatorOne, Me.CopyMenuItem, Me.ReplaceMenuItem})
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.EditMenuItem.Text = "&Edit"
        '
        'LayoutMenuItem
        '
        Me.LayoutMenuItem.Name = "LayoutMenuItem"
        Me.LayoutMenuItem.Text = "1200 Hz"
        '
        'WindowMenuItem
        '
        Me.WindowMenuItem.Name = "WindowMenuItem"
        Me.WindowMenuItem.Text = "500 Hz"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.AboutMenuItem.Text = "250 Hz"
        '
        'HelpTopicItem
        '
        Me.HelpTopicItem.Name = "HelpTopicItem"
        Me.HelpTopicItem.Text = "100 Hz"
        '
        'FilterMenuItem
        '
        Me.FilterMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayoutMenuItem, Me.WindowMenuItem, Me.AboutMenuItem, Me.HelpTopicItem})
        Me.FilterMenuItem.Name = "FilterMenuItem"
        Me.FilterMenuItem.Text = "&Filter"
        '
        'PanMenuItem
        '
        Me.PanMenuItem.Name = "PanMenuItem"
        Me.PanMenuItem.Text = "Blue"
        '
        'RotateMenuItem
        '
        Me.RotateMenuItem.Name = "RotateMenuItem"
        Me.RotateMenuItem.Text = "Yellow"
        '
        'ZoomMenuItem
        '
        Me.ZoomMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PanMenuItem, Me.RotateMenuItem})
        Me.ZoomMenuItem.Name = "ZoomMenuItem"
        Me.ZoomMenuItem.Text = "FFT &Type"
        '
        'LanguageMenuItem
        '
        Me.LanguageMenuItem.Name = "LanguageMenuItem"
        Me.LanguageMenuItem.Text = "&AFC"
        '
        'FontMenuItem
        '
        Me.FontMenuItem.Name = "FontMenuItem"
        Me.FontMenuItem.Text = "&S/N Meter"
        '
        'ViewSeparatorOne
        '
        Me.ViewSeparatorOne.Name = "ViewSeparatorOne"
        '
        'MediaPlayItem
        '
        Me.MediaPlayItem.Name = "MediaPlayItem"
        Me.MediaPlayItem.Text = "Last 60 Seconds"
        '
        'MediaPauseItem
        '
        Me.MediaPauseItem.Name = "MediaPauseItem"
        Me.MediaPauseItem.Text = "Last 15 Seconds"
        '
        'MediaMenuItem
        '
        Me.MediaMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MediaPlayItem, Me.MediaPauseItem})
        Me.MediaMenuItem.Name = "MediaMenuItem"
        Me.MediaMenuItem.Text = "Play&back"
        '
        'ViewSeparatorTwo
        '
        Me.ViewSeparatorTwo.Name = "ViewSeparatorTwo"
        '
        'FlipMenuItem
        '
        Me.FlipMenuItem.Name = "FlipMenuItem"
        Me.FlipMenuItem.Text = "RX Text &Color..."
        '
        'GridMenuItem
        '
        Me.GridMenuItem.Name = "GridMenuItem"
        Me.GridMenuItem.Text = "&Waterfall Colors..."
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterMenuItem, Me.ZoomMenuItem, Me.LanguageMenuItem, Me.FontMenuItem, Me.ViewSeparatorOne, Me.MediaMenuItem, Me.ViewSeparatorTwo, Me.FlipMenuItem, Me.GridMenuItem})
        Me.ViewMenuItem.Name = "ViewMenuItem"
        Me.ViewMenuItem.Text = "&View"
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Name = "SettingsMenuItem"
        Me.SettingsMenuItem.Text = "&Operator Information..."
        '
        'ThemeMenuItem
        '
        Me.ThemeMenuItem.Name = "ThemeMenuItem"
        Me.ThemeMenuItem.Text = "&Band Plan..."
        '
        'ToolSeparatorOne
        '
        Me.ToolSeparatorOne.Name = "ToolSeparatorOne"
        '
        'ColorMenuItem
        '
        Me.ColorMenuItem.Name = "ColorMenuItem"
        Me.ColorMenuItem.Text = "&Audio Setup..."
        '
        'SizeMenuItem
        '
        Me.SizeMenuItem.Name = "SizeMenuItem"
        Me.SizeMenuItem.Text = "&Sample Frequency..."
        '
        'CropMenuItem
        '
        Me.CropMenuItem.Name = "CropMenuItem"
        Me.CropMenuItem.Text = "&TX Offset..."
        '
        'ToolSeparatorTwo
        '
        Me.ToolSeparatorTwo.Name = "ToolSeparatorTwo"
        '
        'EffectMenuItem
        '
        Me.EffectMenuItem.Name = "EffectMenuItem"
        Me.EffectMenuItem.Text = "&Rig Control (CAT)..."
        '
        'TransformMenuItem
        '
        Me.TransformMenuItem.Name = "TransformMenuItem"
        Me.TransformMenuItem.Text = "Serial &PTT Port..."
        '
        'BrushMenuItem
        '
        Me.BrushMenuItem.Name = "BrushMenuItem"
        Me.BrushMenuItem.Text = "&FSK Port..."
        '
        'PenMenuItem
        '
        Me.PenMenuItem.Name = "PenMenuItem"
        Me.PenMenuItem.Text = "&LPT PTT Port..."
        '
        'ListSeparatorOne
        '
        Me.ListSeparatorOne.Name = "ListSeparatorOne"
        '
        'TreeOpenItem
        '
        Me.TreeOpenItem.Name = "TreeOpenItem"
        Me.TreeOpenItem.Text = "M&CD Highlight Text..."
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsMenuItem, Me.ThemeMenuItem, Me.ToolSeparatorOne, Me.ColorMenuItem, Me.SizeMenuItem, Me.CropMenuItem, Me.ToolSeparatorTwo, Me.EffectMenuItem, Me.TransformMenuItem, Me.BrushMenuItem, Me.PenMenuItem, Me.ListSeparatorOne, Me.TreeOpenItem})
        Me.ToolsMenuItem.Name = "ToolsMenuItem"
        Me.ToolsMenuItem.Text = "&Tools"
        '
        'FileFilterItem
        '
        Me.FileFilterItem.CheckOnClick = True
        Me.FileFilterItem.Name = "FileFilterItem"
        Me.FileFilterItem.Text = "&Grab Callsigns"
        '
        'AutoLookupMenuItem
        '
        Me.AutoLookupMenuItem.CheckOnClick = True
        Me.AutoLookupMenuItem.Name = "AutoLookupMenuItem"
        Me.AutoLookupMenuItem.Text = "&Callbook Lookup"
        '
        'LockOffsetMenuItem
        '
        Me.LockOffsetMenuItem.CheckOnClick = True
        Me.LockOffsetMenuItem.Name = "LockOffsetMenuItem"
        Me.LockOffsetMenuItem.Text = "&Display Tone Frequency"
        '
        'ReportMenuItem
        '
        Me.ReportMenuItem.Name = "ReportMenuItem"
        Me.ReportMenuItem.Text = "Show &Log on Search"
        '
        'FindMenuItem
        '
        Me.FindMenuItem.CheckOnClick = True
        Me.FindMenuItem.Name = "FindMenuItem"
        Me.FindMenuItem.Text = "&Auto-increment Serial Number"
        '
        'HideToolbarItem
        '
        Me.HideToolbarItem.Name = "HideToolbarItem"
        Me.HideToolbarItem.Text = "Check for &Updates at Start"
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileFilterItem, Me.AutoLookupMenuItem, Me.LockOffsetMenuItem, Me.ReportMenuItem, Me.FindMenuItem, Me.HideToolbarItem})
        Me.OptionsMenuItem.Name = "OptionsMenuItem"
        Me.OptionsMenuItem.Text = "&Options"
        '
        'HelpContentsItem
        '
        Me.HelpContentsItem.Name = "HelpContentsItem"
        Me.HelpContentsItem.Text = "&Check for Updates Now"
        '
        'ProfileMenuItem
        '
        Me.ProfileMenuItem.Name = "ProfileMenuItem"
        Me.ProfileMenuItem.Text = "&About TelteRix..."
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpContentsItem, Me.ProfileMenuItem})
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.HelpMenuItem.Text = "&Help"
        '
        'FileOpenItem
        '
        Me.FileOpenItem.Name = "FileOpenItem"
        Me.FileOpenItem.Text = "Copy to Call"
        '
        'FileCopyItem
        '
        Me.FileCopyItem.Name = "FileCopyItem"
        Me.FileCopyItem.Text = "Copy to Name"
        '
        'FilePasteItem
        '
        Me.FilePasteItem.Name = "FilePasteItem"
        Me.FilePasteItem.Text = "Copy to QTH"
        '
        'FileCutItem
        '
        Me.FileCutItem.Name = "FileCutItem"
        Me.FileCutItem.Text = "Copy to RST Received"
        '
        'FileInfoItem
        '
        Me.FileInfoItem.Name = "FileInfoItem"
        Me.FileInfoItem.Text = "Add to Comment"
        '
        'FileSortItem
        '
        Me.FileSortItem.Name = "FileSortItem"
        Me.FileSortItem.Text = "Copy to County"
        '
        'SortAscItem
        '
        Me.SortAscItem.Name = "SortAscItem"
        Me.SortAscItem.Text = "Copy to Grid"
        '
        'SortDescItem
        '
        Me.SortDescItem.Name = "SortDescItem"
        Me.SortDescItem.Text = "Copy to CQ Zone"
        '
        'ShowGridItem
        '
        Me.ShowGridItem.Name = "ShowGridItem"
        Me.ShowGridItem.Text = "Add to Notes"
        '
        'ShowRulerItem
        '
        Me.ShowRulerItem.Name = "ShowRulerItem"
        Me.ShowRulerItem.Text = "Clear RX Text"
        '
        'NotePasteItem
        '
        Me.NotePasteItem.Name = "NotePasteItem"
        Me.NotePasteItem.Text = "Paste"
        '
        'WrapMenuItem
        '
        Me.WrapMenuItem.Name = "WrapMenuItem"
        Me.WrapMenuItem.Text = "Copy"
        '
        'NumberMenuItem
        '
        Me.NumberMenuItem.Name = "NumberMenuItem"
        Me.NumberMenuItem.Text = "Clear"
        '
        'ListOpenItem
        '
        Me.ListOpenItem.Name = "ListOpenItem"
        Me.ListOpenItem.Text = "Clear Channels"
        '
        'ListRenameItem
        '
        Me.ListRenameItem.Name = "ListRenameItem"
        Me.ListRenameItem.Text = "Channel Font..."
        '
        'ListCopyItem
        '
        Me.ListCopyItem.Name = "ListCopyItem"
        Me.ListCopyItem.Text = "Even Row Color..."
        '
        'ListExportItem
        '
        Me.ListExportItem.Name = "ListExportItem"
        Me.ListExportItem.Text = "Highlight Color..."
        '
        'FileContextMenu
        '
        Me.FileContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileOpenItem, Me.FileCopyItem, Me.FilePasteItem, Me.FileCutItem, Me.FileInfoItem, Me.FileSortItem, Me.SortAscItem, Me.SortDescItem, Me.ShowGridItem, Me.ShowRulerItem})
        Me.FileContextMenu.Name = "FileContextMenu"
        '
        'NoteContextMenu
        '
        Me.NoteContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotePasteItem, Me.WrapMenuItem, Me.NumberMenuItem})
        Me.NoteContextMenu.Name = "NoteContextMenu"
        '
        'ListContextMenu
        '
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListOpenItem, Me.ListRenameItem, Me.ListCopyItem, Me.ListExportItem})
        Me.ListContextMenu.Name = "ListContextMenu"
        '
        'MainToolStrip
        '
        Me.MainToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolButton, Me.OpenToolButton, Me.ToolSeparatorThree, Me.SaveToolButton, Me.PrintToolButton, Me.PreviewToolButton, Me.ToolSeparatorFour, Me.AutoFrequencyButton, Me.CopyToolButton, Me.ToolSeparatorFive, Me.LockTxButton, Me.FollowCarrierButton, Me.ToolSeparatorSix, Me.ModeComboBox, Me.FontCombo, Me.ToolSeparatorSeven, Me.BoldToolButton, Me.ItalicToolButton, Me.UnderlineToolButton, Me.AlignLeftToolButton, Me.ToolSeparatorEight, Me.ExitToolButton, Me.HelpToolButton})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Size = New System.Drawing.Size(785, 25)
        Me.MainToolStrip.TabIndex = 1
        '
        'NewToolButton
        '
        Me.NewToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NewToolButton.Name = "NewToolButton"
        Me.NewToolButton.Text = "Tune"
        Me.NewToolButton.ToolTipText = "Transmit a tuning carrier"
        '
        'OpenToolButton
        '
        Me.OpenToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.OpenToolButton.Name = "OpenToolButton"
        Me.OpenToolButton.Text = "TX"
        Me.OpenToolButton.ToolTipText = "Switch between transmit and receive"
        Me.OpenToolButton.ForeColor = System.Drawing.Color.Red
        '
        'ToolSeparatorThree
        '
        Me.ToolSeparatorThree.Name = "ToolSeparatorThree"
        '
        'SaveToolButton
        '
        Me.SaveToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SaveToolButton.Name = "SaveToolButton"
        Me.SaveToolButton.Text = "AFC"
        Me.SaveToolButton.ToolTipText = "Automatic frequency control on/off"
        '
        'PrintToolButton
        '
        Me.PrintToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.PrintToolButton.Name = "PrintToolButton"
        Me.PrintToolButton.Text = "S/N"
        Me.PrintToolButton.ToolTipText = "Signal to noise meter on/off"
        '
        'PreviewToolButton
        '
        Me.PreviewToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.PreviewToolButton.Name = "PreviewToolButton"
        Me.PreviewToolButton.Text = "Display"
        Me.PreviewToolButton.ToolTipText = "Waterfall, spectrum or both"
        Me.PreviewToolButton.Tag = "B"
        '
        'ToolSeparatorFour
        '
        Me.ToolSeparatorFour.Name = "ToolSeparatorFour"
        '
        'AutoFrequencyButton
        '
        Me.AutoFrequencyButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AutoFrequencyButton.Name = "AutoFrequencyButton"
        Me.AutoFrequencyButton.Text = "MCD"
        Me.AutoFrequencyButton.ToolTipText = "Multi-channel display on/off"
        '
        'CopyToolButton
        '
        Me.CopyToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CopyToolButton.CheckOnClick = True
        Me.CopyToolButton.Name = "CopyToolButton"
        Me.CopyToolButton.Text = "PSKR"
        Me.CopyToolButton.ToolTipText = "Report decoded callsigns to PSK Reporter"
        '
        'ToolSeparatorFive
        '
        Me.ToolSeparatorFive.Name = "ToolSeparatorFive"
        '
        'LockTxButton
        '
        Me.LockTxButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LockTxButton.CheckOnClick = True
        Me.LockTxButton.Name = "LockTxButton"
        Me.LockTxButton.Text = "TX Lock"
        Me.LockTxButton.ToolTipText = "Lock the transmit carrier"
        '
        'FollowCarrierButton
        '
        Me.FollowCarrierButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FollowCarrierButton.Name = "FollowCarrierButton"
        Me.FollowCarrierButton.Text = "RX Lock"
        Me.FollowCarrierButton.ToolTipText = "Hold the receive carrier"
        '
        'ToolSeparatorSix
        '
        Me.ToolSeparatorSix.Name = "ToolSeparatorSix"
        '
        'ModeComboBox
        '
        Me.ModeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeComboBox.Items.AddRange(New Object() {"PSK", "QPSK Normal", "QPSK Inverted", "MFSK Normal", "MFSK Inverted", "RTTY Normal", "RTTY Inverted"})
        Me.ModeComboBox.Size = New System.Drawing.Size(92, 25)
        Me.ModeComboBox.ToolTipText = "Mode"
        Me.ModeComboBox.Name = "ModeComboBox"
        '
        'FontCombo
        '
        Me.FontCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FontCombo.Size = New System.Drawing.Size(45, 25)
        Me.FontCombo.ToolTipText = "Speed"
        Me.FontCombo.Name = "FontCombo"
        '
        'ToolSeparatorSeven
        '
        Me.ToolSeparatorSeven.Name = "ToolSeparatorSeven"
        '
        'BoldToolButton
        '
        Me.BoldToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BoldToolButton.Name = "BoldToolButton"
        Me.BoldToolButton.Text = "1200"
        Me.BoldToolButton.ToolTipText = "1200 Hz filter"
        '
        'ItalicToolButton
        '
        Me.ItalicToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ItalicToolButton.Name = "ItalicToolButton"
        Me.ItalicToolButton.Text = "500"
        Me.ItalicToolButton.ToolTipText = "500 Hz filter"
        '
        'UnderlineToolButton
        '
        Me.UnderlineToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.UnderlineToolButton.Name = "UnderlineToolButton"
        Me.UnderlineToolButton.Text = "250"
        Me.UnderlineToolButton.ToolTipText = "250 Hz filter"
        '
        'AlignLeftToolButton
        '
        Me.AlignLeftToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AlignLeftToolButton.Name = "AlignLeftToolButton"
        Me.AlignLeftToolButton.Text = "100"
        Me.AlignLeftToolButton.ToolTipText = "100 Hz filter"
        '
        'ToolSeparatorEight
        '
        Me.ToolSeparatorEight.Name = "ToolSeparatorEight"
        '
        'ExitToolButton
        '
        Me.ExitToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ExitToolButton.Name = "ExitToolButton"
        Me.ExitToolButton.Text = "Fields"
        Me.ExitToolButton.ToolTipText = "Show the optional log fields"
        '
        'HelpToolButton
        '
        Me.HelpToolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HelpToolButton.Name = "HelpToolButton"
        Me.HelpToolButton.Text = "Menu"
        Me.HelpToolButton.ToolTipText = "Go to the menu"
        '
        'MainStatusStrip
        '
        Me.MainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.StatusFrequencyLabel, Me.StatusFrameLabel, Me.StatusFilterLabel, Me.StatusVolumeLabel, Me.StatusPathLabel, Me.StatusLabelTwo, Me.StatusMessageLabel, Me.StatusEncodingLabel})
        Me.MainStatusStrip.Location = New System.Drawing.Point(0, 544)
        Me.MainStatusStrip.Name = "MainStatusStrip"
        Me.MainStatusStrip.Size = New System.Drawing.Size(785, 22)
        Me.MainStatusStrip.TabIndex = 3
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = False
        Me.StatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(100, 17)
        Me.StatusLabel.Text = ""
        Me.StatusLabel.Spring = True
        '
        'StatusFrequencyLabel
        '
        Me.StatusFrequencyLabel.AutoSize = False
        Me.StatusFrequencyLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusFrequencyLabel.Name = "StatusFrequencyLabel"
        Me.StatusFrequencyLabel.Size = New System.Drawing.Size(105, 17)
        Me.StatusFrequencyLabel.Text = "Freq: 0 Hz"
        '
        'StatusFrameLabel
        '
        Me.StatusFrameLabel.AutoSize = False
        Me.StatusFrameLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusFrameLabel.Name = "StatusFrameLabel"
        Me.StatusFrameLabel.Size = New System.Drawing.Size(110, 17)
        Me.StatusFrameLabel.Text = "Mode: PSK31"
        '
        'StatusFilterLabel
        '
        Me.StatusFilterLabel.AutoSize = False
        Me.StatusFilterLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusFilterLabel.Name = "StatusFilterLabel"
        Me.StatusFilterLabel.Size = New System.Drawing.Size(100, 17)
        Me.StatusFilterLabel.Text = "Filter: None"
        '
        'StatusVolumeLabel
        '
        Me.StatusVolumeLabel.AutoSize = False
        Me.StatusVolumeLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusVolumeLabel.Name = "StatusVolumeLabel"
        Me.StatusVolumeLabel.Size = New System.Drawing.Size(70, 17)
        Me.StatusVolumeLabel.Text = "AFC: Off"
        '
        'StatusPathLabel
        '
        Me.StatusPathLabel.AutoSize = False
        Me.StatusPathLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusPathLabel.Name = "StatusPathLabel"
        Me.StatusPathLabel.Size = New System.Drawing.Size(80, 17)
        Me.StatusPathLabel.Text = "S/N: Off"
        '
        'StatusLabelTwo
        '
        Me.StatusLabelTwo.AutoSize = False
        Me.StatusLabelTwo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusLabelTwo.Name = "StatusLabelTwo"
        Me.StatusLabelTwo.Size = New System.Drawing.Size(28, 17)
        Me.StatusLabelTwo.Text = "RX"
        Me.StatusLabelTwo.BackColor = System.Drawing.Color.LimeGreen
        '
        'StatusMessageLabel
        '
        Me.StatusMessageLabel.AutoSize = False
        Me.StatusMessageLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusMessageLabel.Name = "StatusMessageLabel"
        Me.StatusMessageLabel.Size = New System.Drawing.Size(100, 17)
        Me.StatusMessageLabel.Text = ""
        '
        'StatusEncodingLabel
        '
        Me.StatusEncodingLabel.AutoSize = False
        Me.StatusEncodingLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusEncodingLabel.Name = "StatusEncodingLabel"
        Me.StatusEncodingLabel.Size = New System.Drawing.Size(72, 17)
        Me.StatusEncodingLabel.Text = ""
        '
        'ContentView
        '
        Me.ContentView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentView.Location = New System.Drawing.Point(0, 49)
        Me.ContentView.Name = "ContentView"
        Me.ContentView.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ContentView.Panel1.Controls.Add(Me.RightPane)
        Me.ContentView.Panel2.Controls.Add(Me.PreviewView)
        Me.ContentView.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.ContentView.Size = New System.Drawing.Size(785, 495)
        Me.ContentView.SplitterDistance = 340
        '
        'RightPane
        '
        Me.RightPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RightPane.Location = New System.Drawing.Point(0, 0)
        Me.RightPane.Name = "RightPane"
        Me.RightPane.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightPane.Panel1.Controls.Add(Me.ScaleLabel)
        Me.RightPane.Panel1.Controls.Add(Me.CallsignTextBox)
        Me.RightPane.Panel1.Controls.Add(Me.NoteLabel)
        Me.RightPane.Panel1.Controls.Add(Me.OperatorNameBox)
        Me.RightPane.Panel1.Controls.Add(Me.DepthLabel)
        Me.RightPane.Panel1.Controls.Add(Me.DepthInput)
        Me.RightPane.Panel1.Controls.Add(Me.HeightLabel)
        Me.RightPane.Panel1.Controls.Add(Me.HeightInput)
        Me.RightPane.Panel1.Controls.Add(Me.WidthLabel)
        Me.RightPane.Panel1.Controls.Add(Me.WidthInput)
        Me.RightPane.Panel1.Controls.Add(Me.ModeLabel)
        Me.RightPane.Panel1.Controls.Add(Me.NoteInput)
        Me.RightPane.Panel1.Controls.Add(Me.ReplaceLabel)
        Me.RightPane.Panel1.Controls.Add(Me.ReplaceInput)
        Me.RightPane.Panel1.Controls.Add(Me.OffsetLabel)
        Me.RightPane.Panel1.Controls.Add(Me.BandComboBox)
        Me.RightPane.Panel1.Controls.Add(Me.SearchButton)
        Me.RightPane.Panel1.Controls.Add(Me.SearchLabel)
        Me.RightPane.Panel1.Controls.Add(Me.LogoBox)
        Me.RightPane.Panel1.Controls.Add(Me.ProjectStoreField)
        Me.RightPane.Panel2.Controls.Add(Me.DetailsView)
        Me.RightPane.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.RightPane.Size = New System.Drawing.Size(785, 340)
        Me.RightPane.SplitterDistance = 125
        '
        'DetailsView
        '
        Me.DetailsView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsView.Location = New System.Drawing.Point(0, 0)
        Me.DetailsView.Name = "DetailsView"
        Me.DetailsView.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.DetailsView.Panel1.Controls.Add(Me.ReceiveSplitPanel)
        Me.DetailsView.Panel2.Controls.Add(Me.OutputBox)
        Me.DetailsView.Panel2.Controls.Add(Me.DetailView)
        Me.DetailsView.Size = New System.Drawing.Size(785, 211)
        Me.DetailsView.SplitterDistance = 120
        '
        'ReceiveSplitPanel
        '
        Me.ReceiveSplitPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReceiveSplitPanel.Location = New System.Drawing.Point(0, 0)
        Me.ReceiveSplitPanel.Name = "ReceiveSplitPanel"
        Me.ReceiveSplitPanel.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.ReceiveSplitPanel.Panel1.Controls.Add(Me.LogBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel14)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.NotesBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel1)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel13)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.PreviewBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel6)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel12)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.TemplateBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.CallLabel)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel11)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FooterBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel4)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel10)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.HeaderBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel3)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel9)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ResultBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel2)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel8)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.QueryBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.DistanceLabel)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel7)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ScriptBox)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.FieldLabel15)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel8)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox8)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.BearingLabel)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel7)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox7)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel12)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel6)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox6)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel14)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel5)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox5)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel15)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel4)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox4)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ElevationLabel)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel3)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox3)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel9)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel2)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox2)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel11)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.ItemLabel1)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.EditorBox1)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.AzimuthLabel)
        Me.ReceiveSplitPanel.Panel2.Controls.Add(Me.HintLabel)
        Me.ReceiveSplitPanel.Panel2.ContextMenuStrip = Me.ListContextMenu
        Me.ReceiveSplitPanel.Panel2Collapsed = True
        Me.ReceiveSplitPanel.Size = New System.Drawing.Size(785, 120)
        Me.ReceiveSplitPanel.SplitterDistance = 470
        '
        'DetailView
        '
        Me.DetailView.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DetailView.Location = New System.Drawing.Point(0, 61)
        Me.DetailView.Name = "DetailView"
        Me.DetailView.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.DetailView.Panel1.Controls.Add(Me.ExportButton)
        Me.DetailView.Panel1.Controls.Add(Me.StopButton)
        Me.DetailView.Panel1.Controls.Add(Me.PauseButton)
        Me.DetailView.Panel1.Controls.Add(Me.PlayButton)
        Me.DetailView.Panel1.Controls.Add(Me.ZoomOutButton)
        Me.DetailView.Panel1.Controls.Add(Me.ZoomInButton)
        Me.DetailView.Panel1.Controls.Add(Me.RedoButton)
        Me.DetailView.Panel1.Controls.Add(Me.UndoButton)
        Me.DetailView.Panel1.Controls.Add(Me.ResetButton)
        Me.DetailView.Panel1.Controls.Add(Me.ApplyButton)
        Me.DetailView.Panel1.Controls.Add(Me.SaveButton)
        Me.DetailView.Panel1.Controls.Add(Me.OpenButton)
        Me.DetailView.Panel2.Controls.Add(Me.AutoSaveCheck)
        Me.DetailView.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.DetailView.IsSplitterFixed = True
        Me.DetailView.Size = New System.Drawing.Size(785, 27)
        Me.DetailView.SplitterDistance = 700
        '
        'PreviewView
        '
        Me.PreviewView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewView.Location = New System.Drawing.Point(0, 0)
        Me.PreviewView.Name = "PreviewView"
        Me.PreviewView.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.PreviewView.Panel1.Controls.Add(Me.MainTabs)
        Me.PreviewView.Panel2.Controls.Add(Me.TimelineView)
        Me.PreviewView.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.PreviewView.Size = New System.Drawing.Size(785, 151)
        Me.PreviewView.SplitterDistance = 268
        '
        'TimelineView
        '
        Me.TimelineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TimelineView.Location = New System.Drawing.Point(0, 0)
        Me.TimelineView.Name = "TimelineView"
        Me.TimelineView.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TimelineView.Panel1.Controls.Add(Me.ThumbnailView)
        Me.TimelineView.Panel2.Controls.Add(Me.LevelControl)
        Me.TimelineView.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.TimelineView.Size = New System.Drawing.Size(513, 151)
        Me.TimelineView.SplitterDistance = 485
        '
        'ThumbnailView
        '
        Me.ThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.ThumbnailView.Name = "ThumbnailView"
        Me.ThumbnailView.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ThumbnailView.Panel1.Controls.Add(Me.WaterfallView)
        Me.ThumbnailView.Panel2.Controls.Add(Me.SpectrumView)
        Me.ThumbnailView.Size = New System.Drawing.Size(485, 151)
        Me.ThumbnailView.SplitterDistance = 90
        '
        'ScaleLabel
        '
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(3, 3)
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.Text = "Call"
        '
        'CallsignTextBox
        '
        Me.CallsignTextBox.Location = New System.Drawing.Point(3, 17)
        Me.CallsignTextBox.Name = "CallsignTextBox"
        Me.CallsignTextBox.Size = New System.Drawing.Size(80, 20)
        Me.CallsignTextBox.TabIndex = 1
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(87, 3)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Text = "Name"
        '
        'OperatorNameBox
        '
        Me.OperatorNameBox.Location = New System.Drawing.Point(87, 17)
        Me.OperatorNameBox.Name = "OperatorNameBox"
        Me.OperatorNameBox.Size = New System.Drawing.Size(100, 20)
        Me.OperatorNameBox.TabIndex = 2
        '
        'DepthLabel
        '
        Me.DepthLabel.AutoSize = True
        Me.DepthLabel.Location = New System.Drawing.Point(191, 3)
        Me.DepthLabel.Name = "DepthLabel"
        Me.DepthLabel.Text = "QTH"
        '
        'DepthInput
        '
        Me.DepthInput.Location = New System.Drawing.Point(191, 17)
        Me.DepthInput.Name = "DepthInput"
        Me.DepthInput.Size = New System.Drawing.Size(130, 20)
        Me.DepthInput.TabIndex = 3
        '
        'HeightLabel
        '
        Me.HeightLabel.AutoSize = True
        Me.HeightLabel.Location = New System.Drawing.Point(325, 3)
        Me.HeightLabel.Name = "HeightLabel"
        Me.HeightLabel.Text = "RST rcvd"
        '
        'HeightInput
        '
        Me.HeightInput.Location = New System.Drawing.Point(325, 17)
        Me.HeightInput.Name = "HeightInput"
        Me.HeightInput.Size = New System.Drawing.Size(50, 20)
        Me.HeightInput.TabIndex = 4
        '
        'WidthLabel
        '
        Me.WidthLabel.AutoSize = True
        Me.WidthLabel.Location = New System.Drawing.Point(379, 3)
        Me.WidthLabel.Name = "WidthLabel"
        Me.WidthLabel.Text = "RST sent"
        '
        'WidthInput
        '
        Me.WidthInput.Location = New System.Drawing.Point(379, 17)
        Me.WidthInput.Name = "WidthInput"
        Me.WidthInput.Size = New System.Drawing.Size(50, 20)
        Me.WidthInput.TabIndex = 5
        '
        'ModeLabel
        '
        Me.ModeLabel.AutoSize = True
        Me.ModeLabel.Location = New System.Drawing.Point(433, 3)
        Me.ModeLabel.Name = "ModeLabel"
        Me.ModeLabel.Text = "Power"
        '
        'NoteInput
        '
        Me.NoteInput.Location = New System.Drawing.Point(433, 17)
        Me.NoteInput.Name = "NoteInput"
        Me.NoteInput.Size = New System.Drawing.Size(45, 20)
        Me.NoteInput.TabIndex = 6
        '
        'ReplaceLabel
        '
        Me.ReplaceLabel.AutoSize = True
        Me.ReplaceLabel.Location = New System.Drawing.Point(482, 3)
        Me.ReplaceLabel.Name = "ReplaceLabel"
        Me.ReplaceLabel.Text = "Comment"
        '
        'ReplaceInput
        '
        Me.ReplaceInput.Location = New System.Drawing.Point(482, 17)
        Me.ReplaceInput.Name = "ReplaceInput"
        Me.ReplaceInput.Size = New System.Drawing.Size(150, 20)
        Me.ReplaceInput.TabIndex = 7
        Me.CallsignTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'OffsetLabel
        '
        Me.OffsetLabel.AutoSize = True
        Me.OffsetLabel.Location = New System.Drawing.Point(636, 3)
        Me.OffsetLabel.Name = "OffsetLabel"
        Me.OffsetLabel.Text = "Band"
        '
        'BandComboBox
        '
        Me.BandComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BandComboBox.Items.AddRange(New Object() {"160m", "80m", "60m", "40m", "30m", "20m", "17m", "15m", "12m", "10m", "6m", "2m", "70cm"})
        Me.BandComboBox.Location = New System.Drawing.Point(636, 17)
        Me.BandComboBox.Name = "BandComboBox"
        Me.BandComboBox.Size = New System.Drawing.Size(55, 21)
        Me.BandComboBox.TabIndex = 8
        '
        'SearchButton
        '
        Me.SearchButton.Location = New System.Drawing.Point(695, 16)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Size = New System.Drawing.Size(45, 23)
        Me.SearchButton.TabIndex = 9
        Me.SearchButton.Text = "Save"
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'SearchLabel
        '
        Me.SearchLabel.AutoSize = True
        Me.SearchLabel.ForeColor = System.Drawing.Color.Green
        Me.SearchLabel.Location = New System.Drawing.Point(695, 3)
        Me.SearchLabel.Name = "SearchLabel"
        Me.SearchLabel.Text = "Saved"
        Me.SearchLabel.Visible = False
        '
        'LogoBox
        '
        Me.LogoBox.BackColor = System.Drawing.Color.Orange
        Me.LogoBox.Location = New System.Drawing.Point(735, 3)
        Me.LogoBox.Name = "LogoBox"
        Me.LogoBox.Size = New System.Drawing.Size(10, 10)
        Me.LogoBox.TabStop = False
        Me.MainToolTip.SetToolTip(Me.LogoBox, "The callsign is in the log")
        '
        'ProjectStoreField
        '
        Me.ProjectStoreField.Location = New System.Drawing.Point(0, 42)
        Me.ProjectStoreField.Name = "ProjectStoreField"
        Me.ProjectStoreField.Controls.Add(Me.TitleLabel)
        Me.ProjectStoreField.Controls.Add(Me.LookupNameBox)
        Me.ProjectStoreField.Controls.Add(Me.AuthorLabel)
        Me.ProjectStoreField.Controls.Add(Me.AddressBox)
        Me.ProjectStoreField.Controls.Add(Me.LocationLabel)
        Me.ProjectStoreField.Controls.Add(Me.StateBox)
        Me.ProjectStoreField.Controls.Add(Me.TimeLabel)
        Me.ProjectStoreField.Controls.Add(Me.TimeInput)
        Me.ProjectStoreField.Controls.Add(Me.UrlLabel)
        Me.ProjectStoreField.Controls.Add(Me.UrlInput)
        Me.ProjectStoreField.Controls.Add(Me.PasswordLabel)
        Me.ProjectStoreField.Controls.Add(Me.PasswordInput)
        Me.ProjectStoreField.Controls.Add(Me.DateLabel)
        Me.ProjectStoreField.Controls.Add(Me.GridSquareBox)
        Me.ProjectStoreField.Controls.Add(Me.LicenseLabel)
        Me.ProjectStoreField.Controls.Add(Me.DateInput)
        Me.ProjectStoreField.Controls.Add(Me.CommentLabel)
        Me.ProjectStoreField.Controls.Add(Me.CommentInput)
        Me.ProjectStoreField.Controls.Add(Me.KeywordLabel)
        Me.ProjectStoreField.Controls.Add(Me.KeywordInput)
        Me.ProjectStoreField.Size = New System.Drawing.Size(780, 80)
        Me.ProjectStoreField.TabIndex = 10
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(3, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Text = "State"
        '
        'LookupNameBox
        '
        Me.LookupNameBox.Location = New System.Drawing.Point(3, 14)
        Me.LookupNameBox.Name = "LookupNameBox"
        Me.LookupNameBox.Size = New System.Drawing.Size(90, 20)
        Me.LookupNameBox.TabIndex = 10
        '
        'AuthorLabel
        '
        Me.AuthorLabel.AutoSize = True
        Me.AuthorLabel.Location = New System.Drawing.Point(97, 0)
        Me.AuthorLabel.Name = "AuthorLabel"
        Me.AuthorLabel.Text = "County"
        '
        'AddressBox
        '
        Me.AddressBox.Location = New System.Drawing.Point(97, 14)
        Me.AddressBox.Name = "AddressBox"
        Me.AddressBox.Size = New System.Drawing.Size(90, 20)
        Me.AddressBox.TabIndex = 11
        '
        'LocationLabel
        '
        Me.LocationLabel.AutoSize = True
        Me.LocationLabel.Location = New System.Drawing.Point(191, 0)
        Me.LocationLabel.Name = "LocationLabel"
        Me.LocationLabel.Text = "Grid"
        '
        'StateBox
        '
        Me.StateBox.Location = New System.Drawing.Point(191, 14)
        Me.StateBox.Name = "StateBox"
        Me.StateBox.Size = New System.Drawing.Size(55, 20)
        Me.StateBox.TabIndex = 12
        '
        'TimeLabel
        '
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.Location = New System.Drawing.Point(250, 0)
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.Text = "IOTA"
        '
        'TimeInput
        '
        Me.TimeInput.Location = New System.Drawing.Point(250, 14)
        Me.TimeInput.Name = "TimeInput"
        Me.TimeInput.Size = New System.Drawing.Size(55, 20)
        Me.TimeInput.TabIndex = 13
        '
        'UrlLabel
        '
        Me.UrlLabel.AutoSize = True
        Me.UrlLabel.Location = New System.Drawing.Point(309, 0)
        Me.UrlLabel.Name = "UrlLabel"
        Me.UrlLabel.Text = "Serial rcvd"
        '
        'UrlInput
        '
        Me.UrlInput.Location = New System.Drawing.Point(309, 14)
        Me.UrlInput.Name = "UrlInput"
        Me.UrlInput.Size = New System.Drawing.Size(60, 20)
        Me.UrlInput.TabIndex = 14
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(373, 0)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Text = "Serial sent"
        '
        'PasswordInput
        '
        Me.PasswordInput.Location = New System.Drawing.Point(373, 14)
        Me.PasswordInput.Name = "PasswordInput"
        Me.PasswordInput.Size = New System.Drawing.Size(60, 20)
        Me.PasswordInput.TabIndex = 15
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(437, 0)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Text = "CQ zone"
        '
        'GridSquareBox
        '
        Me.GridSquareBox.Location = New System.Drawing.Point(437, 14)
        Me.GridSquareBox.Name = "GridSquareBox"
        Me.GridSquareBox.Size = New System.Drawing.Size(50, 20)
        Me.GridSquareBox.TabIndex = 16
        '
        'LicenseLabel
        '
        Me.LicenseLabel.AutoSize = True
        Me.LicenseLabel.Location = New System.Drawing.Point(491, 0)
        Me.LicenseLabel.Name = "LicenseLabel"
        Me.LicenseLabel.Text = "ITU zone"
        '
        'DateInput
        '
        Me.DateInput.Location = New System.Drawing.Point(491, 14)
        Me.DateInput.Name = "DateInput"
        Me.DateInput.Size = New System.Drawing.Size(50, 20)
        Me.DateInput.TabIndex = 17
        '
        'CommentLabel
        '
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.Location = New System.Drawing.Point(3, 38)
        Me.CommentLabel.Name = "CommentLabel"
        Me.CommentLabel.Text = "Notes"
        '
        'CommentInput
        '
        Me.CommentInput.Location = New System.Drawing.Point(3, 52)
        Me.CommentInput.Name = "CommentInput"
        Me.CommentInput.Size = New System.Drawing.Size(330, 20)
        Me.CommentInput.TabIndex = 18
        '
        'KeywordLabel
        '
        Me.KeywordLabel.AutoSize = True
        Me.KeywordLabel.Location = New System.Drawing.Point(337, 38)
        Me.KeywordLabel.Name = "KeywordLabel"
        Me.KeywordLabel.Text = "QSL via"
        '
        'KeywordInput
        '
        Me.KeywordInput.Location = New System.Drawing.Point(337, 52)
        Me.KeywordInput.Name = "KeywordInput"
        Me.KeywordInput.Size = New System.Drawing.Size(120, 20)
        Me.KeywordInput.TabIndex = 19
        '
        'LogBox
        '
        Me.LogBox.ContextMenuStrip = Me.FileContextMenu
        Me.LogBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogBox.HideSelection = False
        Me.LogBox.Location = New System.Drawing.Point(0, 0)
        Me.LogBox.Name = "LogBox"
        Me.LogBox.ReadOnly = True
        Me.LogBox.BackColor = System.Drawing.SystemColors.Window
        Me.LogBox.Size = New System.Drawing.Size(470, 120)
        Me.LogBox.TabIndex = 20
        Me.LogBox.Text = ""
        '
        'OutputBox
        '
        Me.OutputBox.ContextMenuStrip = Me.NoteContextMenu
        Me.OutputBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutputBox.Location = New System.Drawing.Point(0, 0)
        Me.OutputBox.Name = "OutputBox"
        Me.OutputBox.Size = New System.Drawing.Size(785, 60)
        Me.OutputBox.TabIndex = 0
        Me.OutputBox.Text = ""
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(2, 2)
        Me.ExportButton.Name = "btnM1"
        Me.ExportButton.Size = New System.Drawing.Size(56, 23)
        Me.ExportButton.TabIndex = 30
        Me.ExportButton.TabStop = False
        Me.ExportButton.Text = "F1"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'StopButton
        '
        Me.StopButton.Location = New System.Drawing.Point(60, 2)
        Me.StopButton.Name = "btnM2"
        Me.StopButton.Size = New System.Drawing.Size(56, 23)
        Me.StopButton.TabIndex = 31
        Me.StopButton.TabStop = False
        Me.StopButton.Text = "F2"
        Me.StopButton.UseVisualStyleBackColor = True
        '
        'PauseButton
        '
        Me.PauseButton.Location = New System.Drawing.Point(118, 2)
        Me.PauseButton.Name = "btnM3"
        Me.PauseButton.Size = New System.Drawing.Size(56, 23)
        Me.PauseButton.TabIndex = 32
        Me.PauseButton.TabStop = False
        Me.PauseButton.Text = "F3"
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'PlayButton
        '
        Me.PlayButton.Location = New System.Drawing.Point(176, 2)
        Me.PlayButton.Name = "btnM4"
        Me.PlayButton.Size = New System.Drawing.Size(56, 23)
        Me.PlayButton.TabIndex = 33
        Me.PlayButton.TabStop = False
        Me.PlayButton.Text = "F4"
        Me.PlayButton.UseVisualStyleBackColor = True
        '
        'ZoomOutButton
        '
        Me.ZoomOutButton.Location = New System.Drawing.Point(234, 2)
        Me.ZoomOutButton.Name = "btnM5"
        Me.ZoomOutButton.Size = New System.Drawing.Size(56, 23)
        Me.ZoomOutButton.TabIndex = 34
        Me.ZoomOutButton.TabStop = False
        Me.ZoomOutButton.Text = "F5"
        Me.ZoomOutButton.UseVisualStyleBackColor = True
        '
        'ZoomInButton
        '
        Me.ZoomInButton.Location = New System.Drawing.Point(292, 2)
        Me.ZoomInButton.Name = "btnM6"
        Me.ZoomInButton.Size = New System.Drawing.Size(56, 23)
        Me.ZoomInButton.TabIndex = 35
        Me.ZoomInButton.TabStop = False
        Me.ZoomInButton.Text = "F6"
        Me.ZoomInButton.UseVisualStyleBackColor = True
        '
        'RedoButton
        '
        Me.RedoButton.Location = New System.Drawing.Point(350, 2)
        Me.RedoButton.Name = "btnM7"
        Me.RedoButton.Size = New System.Drawing.Size(56, 23)
        Me.RedoButton.TabIndex = 36
        Me.RedoButton.TabStop = False
        Me.RedoButton.Text = "F7"
        Me.RedoButton.UseVisualStyleBackColor = True
        '
        'UndoButton
        '
        Me.UndoButton.Location = New System.Drawing.Point(408, 2)
        Me.UndoButton.Name = "btnM8"
        Me.UndoButton.Size = New System.Drawing.Size(56, 23)
        Me.UndoButton.TabIndex = 37
        Me.UndoButton.TabStop = False
        Me.UndoButton.Text = "F8"
        Me.UndoButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(466, 2)
        Me.ResetButton.Name = "btnM9"
        Me.ResetButton.Size = New System.Drawing.Size(56, 23)
        Me.ResetButton.TabIndex = 38
        Me.ResetButton.TabStop = False
        Me.ResetButton.Text = "F9"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(524, 2)
        Me.ApplyButton.Name = "btnM10"
        Me.ApplyButton.Size = New System.Drawing.Size(56, 23)
        Me.ApplyButton.TabIndex = 39
        Me.ApplyButton.TabStop = False
        Me.ApplyButton.Text = "F10"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(582, 2)
        Me.SaveButton.Name = "btnM11"
        Me.SaveButton.Size = New System.Drawing.Size(56, 23)
        Me.SaveButton.TabIndex = 40
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "F11"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(640, 2)
        Me.OpenButton.Name = "btnM12"
        Me.OpenButton.Size = New System.Drawing.Size(56, 23)
        Me.OpenButton.TabIndex = 41
        Me.OpenButton.TabStop = False
        Me.OpenButton.Text = "F12"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'AutoSaveCheck
        '
        Me.AutoSaveCheck.AutoSize = True
        Me.AutoSaveCheck.Location = New System.Drawing.Point(3, 5)
        Me.AutoSaveCheck.Name = "AutoSaveCheck"
        Me.AutoSaveCheck.TabStop = False
        Me.AutoSaveCheck.Tag = ""
        Me.AutoSaveCheck.Text = "Shift"
        Me.AutoSaveCheck.UseVisualStyleBackColor = True
        Me.MainToolTip.SetToolTip(Me.AutoSaveCheck, "Show the second macro bank (Shift+F1 to Shift+F12)")
        '
        'FieldLabel14
        '
        Me.FieldLabel14.Location = New System.Drawing.Point(2, 1)
        Me.FieldLabel14.Name = "FieldLabel14"
        Me.FieldLabel14.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel14.Text = "1"
        Me.FieldLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NotesBox
        '
        Me.NotesBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesBox.DetectUrls = False
        Me.NotesBox.Location = New System.Drawing.Point(22, 1)
        Me.NotesBox.Multiline = False
        Me.NotesBox.Name = "NotesBox"
        Me.NotesBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.NotesBox.Size = New System.Drawing.Size(190, 15)
        Me.NotesBox.TabStop = False
        Me.NotesBox.Text = ""
        '
        'FieldLabel1
        '
        Me.FieldLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FieldLabel1.Location = New System.Drawing.Point(214, 1)
        Me.FieldLabel1.Name = "FieldLabel1"
        Me.FieldLabel1.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel13
        '
        Me.FieldLabel13.Location = New System.Drawing.Point(2, 16)
        Me.FieldLabel13.Name = "FieldLabel13"
        Me.FieldLabel13.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel13.Text = "2"
        Me.FieldLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PreviewBox
        '
        Me.PreviewBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PreviewBox.DetectUrls = False
        Me.PreviewBox.Location = New System.Drawing.Point(22, 16)
        Me.PreviewBox.Multiline = False
        Me.PreviewBox.Name = "PreviewBox"
        Me.PreviewBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.PreviewBox.Size = New System.Drawing.Size(190, 15)
        Me.PreviewBox.TabStop = False
        Me.PreviewBox.Text = ""
        '
        'FieldLabel6
        '
        Me.FieldLabel6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FieldLabel6.Location = New System.Drawing.Point(214, 16)
        Me.FieldLabel6.Name = "FieldLabel6"
        Me.FieldLabel6.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel12
        '
        Me.FieldLabel12.Location = New System.Drawing.Point(2, 31)
        Me.FieldLabel12.Name = "FieldLabel12"
        Me.FieldLabel12.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel12.Text = "3"
        Me.FieldLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TemplateBox
        '
        Me.TemplateBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TemplateBox.DetectUrls = False
        Me.TemplateBox.Location = New System.Drawing.Point(22, 31)
        Me.TemplateBox.Multiline = False
        Me.TemplateBox.Name = "TemplateBox"
        Me.TemplateBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.TemplateBox.Size = New System.Drawing.Size(190, 15)
        Me.TemplateBox.TabStop = False
        Me.TemplateBox.Text = ""
        '
        'CallLabel
        '
        Me.CallLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CallLabel.Location = New System.Drawing.Point(214, 31)
        Me.CallLabel.Name = "CallLabel"
        Me.CallLabel.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel11
        '
        Me.FieldLabel11.Location = New System.Drawing.Point(2, 46)
        Me.FieldLabel11.Name = "FieldLabel11"
        Me.FieldLabel11.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel11.Text = "4"
        Me.FieldLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FooterBox
        '
        Me.FooterBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FooterBox.DetectUrls = False
        Me.FooterBox.Location = New System.Drawing.Point(22, 46)
        Me.FooterBox.Multiline = False
        Me.FooterBox.Name = "FooterBox"
        Me.FooterBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.FooterBox.Size = New System.Drawing.Size(190, 15)
        Me.FooterBox.TabStop = False
        Me.FooterBox.Text = ""
        '
        'FieldLabel4
        '
        Me.FieldLabel4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FieldLabel4.Location = New System.Drawing.Point(214, 46)
        Me.FieldLabel4.Name = "FieldLabel4"
        Me.FieldLabel4.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel10
        '
        Me.FieldLabel10.Location = New System.Drawing.Point(2, 61)
        Me.FieldLabel10.Name = "FieldLabel10"
        Me.FieldLabel10.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel10.Text = "5"
        Me.FieldLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeaderBox
        '
        Me.HeaderBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HeaderBox.DetectUrls = False
        Me.HeaderBox.Location = New System.Drawing.Point(22, 61)
        Me.HeaderBox.Multiline = False
        Me.HeaderBox.Name = "HeaderBox"
        Me.HeaderBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.HeaderBox.Size = New System.Drawing.Size(190, 15)
        Me.HeaderBox.TabStop = False
        Me.HeaderBox.Text = ""
        '
        'FieldLabel3
        '
        Me.FieldLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FieldLabel3.Location = New System.Drawing.Point(214, 61)
        Me.FieldLabel3.Name = "FieldLabel3"
        Me.FieldLabel3.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel9
        '
        Me.FieldLabel9.Location = New System.Drawing.Point(2, 76)
        Me.FieldLabel9.Name = "FieldLabel9"
        Me.FieldLabel9.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel9.Text = "6"
        Me.FieldLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ResultBox
        '
        Me.ResultBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultBox.DetectUrls = False
        Me.ResultBox.Location = New System.Drawing.Point(22, 76)
        Me.ResultBox.Multiline = False
        Me.ResultBox.Name = "ResultBox"
        Me.ResultBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.ResultBox.Size = New System.Drawing.Size(190, 15)
        Me.ResultBox.TabStop = False
        Me.ResultBox.Text = ""
        '
        'FieldLabel2
        '
        Me.FieldLabel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FieldLabel2.Location = New System.Drawing.Point(214, 76)
        Me.FieldLabel2.Name = "FieldLabel2"
        Me.FieldLabel2.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel8
        '
        Me.FieldLabel8.Location = New System.Drawing.Point(2, 91)
        Me.FieldLabel8.Name = "FieldLabel8"
        Me.FieldLabel8.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel8.Text = "7"
        Me.FieldLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'QueryBox
        '
        Me.QueryBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.QueryBox.DetectUrls = False
        Me.QueryBox.Location = New System.Drawing.Point(22, 91)
        Me.QueryBox.Multiline = False
        Me.QueryBox.Name = "QueryBox"
        Me.QueryBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.QueryBox.Size = New System.Drawing.Size(190, 15)
        Me.QueryBox.TabStop = False
        Me.QueryBox.Text = ""
        '
        'DistanceLabel
        '
        Me.DistanceLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DistanceLabel.Location = New System.Drawing.Point(214, 91)
        Me.DistanceLabel.Name = "DistanceLabel"
        Me.DistanceLabel.Size = New System.Drawing.Size(90, 15)
        '
        'FieldLabel7
        '
        Me.FieldLabel7.Location = New System.Drawing.Point(2, 106)
        Me.FieldLabel7.Name = "FieldLabel7"
        Me.FieldLabel7.Size = New System.Drawing.Size(18, 15)
        Me.FieldLabel7.Text = "8"
        Me.FieldLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ScriptBox
        '
        Me.ScriptBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ScriptBox.DetectUrls = False
        Me.ScriptBox.Location = New System.Drawing.Point(22, 106)
        Me.ScriptBox.Multiline = False
        Me.ScriptBox.Name = "ScriptBox"
        Me.ScriptBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.ScriptBox.Size = New System.Drawing.Size(190, 15)
        Me.ScriptBox.TabStop = False
        Me.ScriptBox.Text = ""
        '
        'FieldLabel15
        '
        Me.FieldLabel15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FieldLabel15.Location = New System.Drawing.Point(214, 106)
        Me.FieldLabel15.Name = "FieldLabel15"
        Me.FieldLabel15.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel8
        '
        Me.ItemLabel8.Location = New System.Drawing.Point(2, 121)
        Me.ItemLabel8.Name = "ItemLabel8"
        Me.ItemLabel8.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel8.Text = "9"
        Me.ItemLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox8
        '
        Me.EditorBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox8.DetectUrls = False
        Me.EditorBox8.Location = New System.Drawing.Point(22, 121)
        Me.EditorBox8.Multiline = False
        Me.EditorBox8.Name = "EditorBox8"
        Me.EditorBox8.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox8.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox8.TabStop = False
        Me.EditorBox8.Text = ""
        '
        'BearingLabel
        '
        Me.BearingLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BearingLabel.Location = New System.Drawing.Point(214, 121)
        Me.BearingLabel.Name = "BearingLabel"
        Me.BearingLabel.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel7
        '
        Me.ItemLabel7.Location = New System.Drawing.Point(2, 136)
        Me.ItemLabel7.Name = "ItemLabel7"
        Me.ItemLabel7.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel7.Text = "10"
        Me.ItemLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox7
        '
        Me.EditorBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox7.DetectUrls = False
        Me.EditorBox7.Location = New System.Drawing.Point(22, 136)
        Me.EditorBox7.Multiline = False
        Me.EditorBox7.Name = "EditorBox7"
        Me.EditorBox7.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox7.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox7.TabStop = False
        Me.EditorBox7.Text = ""
        '
        'ItemLabel12
        '
        Me.ItemLabel12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemLabel12.Location = New System.Drawing.Point(214, 136)
        Me.ItemLabel12.Name = "ItemLabel12"
        Me.ItemLabel12.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel6
        '
        Me.ItemLabel6.Location = New System.Drawing.Point(2, 151)
        Me.ItemLabel6.Name = "ItemLabel6"
        Me.ItemLabel6.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel6.Text = "11"
        Me.ItemLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox6
        '
        Me.EditorBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox6.DetectUrls = False
        Me.EditorBox6.Location = New System.Drawing.Point(22, 151)
        Me.EditorBox6.Multiline = False
        Me.EditorBox6.Name = "EditorBox6"
        Me.EditorBox6.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox6.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox6.TabStop = False
        Me.EditorBox6.Text = ""
        '
        'ItemLabel14
        '
        Me.ItemLabel14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemLabel14.Location = New System.Drawing.Point(214, 151)
        Me.ItemLabel14.Name = "ItemLabel14"
        Me.ItemLabel14.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel5
        '
        Me.ItemLabel5.Location = New System.Drawing.Point(2, 166)
        Me.ItemLabel5.Name = "ItemLabel5"
        Me.ItemLabel5.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel5.Text = "12"
        Me.ItemLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox5
        '
        Me.EditorBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox5.DetectUrls = False
        Me.EditorBox5.Location = New System.Drawing.Point(22, 166)
        Me.EditorBox5.Multiline = False
        Me.EditorBox5.Name = "EditorBox5"
        Me.EditorBox5.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox5.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox5.TabStop = False
        Me.EditorBox5.Text = ""
        '
        'ItemLabel15
        '
        Me.ItemLabel15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemLabel15.Location = New System.Drawing.Point(214, 166)
        Me.ItemLabel15.Name = "ItemLabel15"
        Me.ItemLabel15.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel4
        '
        Me.ItemLabel4.Location = New System.Drawing.Point(2, 181)
        Me.ItemLabel4.Name = "ItemLabel4"
        Me.ItemLabel4.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel4.Text = "13"
        Me.ItemLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox4
        '
        Me.EditorBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox4.DetectUrls = False
        Me.EditorBox4.Location = New System.Drawing.Point(22, 181)
        Me.EditorBox4.Multiline = False
        Me.EditorBox4.Name = "EditorBox4"
        Me.EditorBox4.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox4.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox4.TabStop = False
        Me.EditorBox4.Text = ""
        '
        'ElevationLabel
        '
        Me.ElevationLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ElevationLabel.Location = New System.Drawing.Point(214, 181)
        Me.ElevationLabel.Name = "ElevationLabel"
        Me.ElevationLabel.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel3
        '
        Me.ItemLabel3.Location = New System.Drawing.Point(2, 196)
        Me.ItemLabel3.Name = "ItemLabel3"
        Me.ItemLabel3.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel3.Text = "14"
        Me.ItemLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox3
        '
        Me.EditorBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox3.DetectUrls = False
        Me.EditorBox3.Location = New System.Drawing.Point(22, 196)
        Me.EditorBox3.Multiline = False
        Me.EditorBox3.Name = "EditorBox3"
        Me.EditorBox3.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox3.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox3.TabStop = False
        Me.EditorBox3.Text = ""
        '
        'ItemLabel9
        '
        Me.ItemLabel9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemLabel9.Location = New System.Drawing.Point(214, 196)
        Me.ItemLabel9.Name = "ItemLabel9"
        Me.ItemLabel9.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel2
        '
        Me.ItemLabel2.Location = New System.Drawing.Point(2, 211)
        Me.ItemLabel2.Name = "ItemLabel2"
        Me.ItemLabel2.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel2.Text = "15"
        Me.ItemLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox2
        '
        Me.EditorBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox2.DetectUrls = False
        Me.EditorBox2.Location = New System.Drawing.Point(22, 211)
        Me.EditorBox2.Multiline = False
        Me.EditorBox2.Name = "EditorBox2"
        Me.EditorBox2.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox2.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox2.TabStop = False
        Me.EditorBox2.Text = ""
        '
        'ItemLabel11
        '
        Me.ItemLabel11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ItemLabel11.Location = New System.Drawing.Point(214, 211)
        Me.ItemLabel11.Name = "ItemLabel11"
        Me.ItemLabel11.Size = New System.Drawing.Size(90, 15)
        '
        'ItemLabel1
        '
        Me.ItemLabel1.Location = New System.Drawing.Point(2, 226)
        Me.ItemLabel1.Name = "ItemLabel1"
        Me.ItemLabel1.Size = New System.Drawing.Size(18, 15)
        Me.ItemLabel1.Text = "16"
        Me.ItemLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditorBox1
        '
        Me.EditorBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EditorBox1.DetectUrls = False
        Me.EditorBox1.Location = New System.Drawing.Point(22, 226)
        Me.EditorBox1.Multiline = False
        Me.EditorBox1.Name = "EditorBox1"
        Me.EditorBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.EditorBox1.Size = New System.Drawing.Size(190, 15)
        Me.EditorBox1.TabStop = False
        Me.EditorBox1.Text = ""
        '
        'AzimuthLabel
        '
        Me.AzimuthLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AzimuthLabel.Location = New System.Drawing.Point(214, 226)
        Me.AzimuthLabel.Name = "AzimuthLabel"
        Me.AzimuthLabel.Size = New System.Drawing.Size(90, 15)
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(2, 242)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Visible = False
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.ListTab)
        Me.MainTabs.Location = New System.Drawing.Point(3, 3)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(262, 142)
        Me.MainTabs.TabIndex = 0
        Me.MainTabs.TabStop = False
        '
        'GeneralTab
        '
        Me.GeneralTab.Controls.Add(Me.GeneralNameLabel)
        Me.GeneralTab.Controls.Add(Me.TuningTrackBar)
        Me.GeneralTab.Controls.Add(Me.GeneralTypeLabel)
        Me.GeneralTab.Controls.Add(Me.CarrierTrackBar)
        Me.GeneralTab.Controls.Add(Me.GeneralSizeLabel)
        Me.GeneralTab.Controls.Add(Me.BrightnessTrack)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(254, 116)
        Me.GeneralTab.Text = "Sliders"
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.AdvancedLabelFour)
        Me.AdvancedTab.Controls.Add(Me.FrequencyLabel)
        Me.AdvancedTab.Controls.Add(Me.AdvancedLabelTwo)
        Me.AdvancedTab.Controls.Add(Me.AdvancedLabelThree)
        Me.AdvancedTab.Controls.Add(Me.OptionsGroup)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "AdvancedTab"
        Me.AdvancedTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AdvancedTab.Size = New System.Drawing.Size(254, 116)
        Me.AdvancedTab.Text = "Rig Control"
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'ListTab
        '
        Me.ListTab.Controls.Add(Me.CallsignListBox)
        Me.ListTab.Controls.Add(Me.ListUpButton)
        Me.ListTab.Controls.Add(Me.ListRemoveButton)
        Me.ListTab.Location = New System.Drawing.Point(4, 22)
        Me.ListTab.Name = "ListTab"
        Me.ListTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ListTab.Size = New System.Drawing.Size(254, 116)
        Me.ListTab.Text = "Callsigns"
        Me.ListTab.UseVisualStyleBackColor = True
        '
        'GeneralNameLabel
        '
        Me.GeneralNameLabel.AutoSize = True
        Me.GeneralNameLabel.Location = New System.Drawing.Point(3, 10)
        Me.GeneralNameLabel.Name = "GeneralNameLabel"
        Me.GeneralNameLabel.Text = "RX vol"
        '
        'TuningTrackBar
        '
        Me.TuningTrackBar.AutoSize = False
        Me.TuningTrackBar.Location = New System.Drawing.Point(52, 2)
        Me.TuningTrackBar.Maximum = 100
        Me.TuningTrackBar.Minimum = 0
        Me.TuningTrackBar.Name = "TuningTrackBar"
        Me.TuningTrackBar.Size = New System.Drawing.Size(196, 32)
        Me.TuningTrackBar.TickFrequency = 10
        Me.TuningTrackBar.TabStop = False
        Me.TuningTrackBar.Value = 50
        '
        'GeneralTypeLabel
        '
        Me.GeneralTypeLabel.AutoSize = True
        Me.GeneralTypeLabel.Location = New System.Drawing.Point(3, 47)
        Me.GeneralTypeLabel.Name = "GeneralTypeLabel"
        Me.GeneralTypeLabel.Text = "TX vol"
        '
        'CarrierTrackBar
        '
        Me.CarrierTrackBar.AutoSize = False
        Me.CarrierTrackBar.Location = New System.Drawing.Point(52, 39)
        Me.CarrierTrackBar.Maximum = 100
        Me.CarrierTrackBar.Minimum = 0
        Me.CarrierTrackBar.Name = "CarrierTrackBar"
        Me.CarrierTrackBar.Size = New System.Drawing.Size(196, 32)
        Me.CarrierTrackBar.TickFrequency = 10
        Me.CarrierTrackBar.TabStop = False
        Me.CarrierTrackBar.Value = 50
        '
        'GeneralSizeLabel
        '
        Me.GeneralSizeLabel.AutoSize = True
        Me.GeneralSizeLabel.Location = New System.Drawing.Point(3, 84)
        Me.GeneralSizeLabel.Name = "GeneralSizeLabel"
        Me.GeneralSizeLabel.Text = "WF gain"
        '
        'BrightnessTrack
        '
        Me.BrightnessTrack.AutoSize = False
        Me.BrightnessTrack.Location = New System.Drawing.Point(52, 76)
        Me.BrightnessTrack.Maximum = 10
        Me.BrightnessTrack.Minimum = 1
        Me.BrightnessTrack.Name = "BrightnessTrack"
        Me.BrightnessTrack.Size = New System.Drawing.Size(196, 32)
        Me.BrightnessTrack.TickFrequency = 1
        Me.BrightnessTrack.TabStop = False
        Me.BrightnessTrack.Value = 1
        '
        'AdvancedLabelFour
        '
        Me.AdvancedLabelFour.AutoSize = True
        Me.AdvancedLabelFour.Location = New System.Drawing.Point(3, 6)
        Me.AdvancedLabelFour.Name = "AdvancedLabelFour"
        Me.AdvancedLabelFour.Text = "Dial:"
        '
        'FrequencyLabel
        '
        Me.FrequencyLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.FrequencyLabel.Location = New System.Drawing.Point(40, 2)
        Me.FrequencyLabel.Name = "FrequencyLabel"
        Me.FrequencyLabel.Size = New System.Drawing.Size(140, 20)
        Me.FrequencyLabel.Text = "0.000.000.000"
        '
        'AdvancedLabelTwo
        '
        Me.AdvancedLabelTwo.AutoSize = True
        Me.AdvancedLabelTwo.Location = New System.Drawing.Point(40, 28)
        Me.AdvancedLabelTwo.Name = "AdvancedLabelTwo"
        Me.AdvancedLabelTwo.Text = "None"
        '
        'AdvancedLabelThree
        '
        Me.AdvancedLabelThree.AutoSize = True
        Me.AdvancedLabelThree.Location = New System.Drawing.Point(140, 28)
        Me.AdvancedLabelThree.Name = "AdvancedLabelThree"
        Me.AdvancedLabelThree.Text = "None"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.GroupButtonOne)
        Me.OptionsGroup.Controls.Add(Me.GroupButtonTwo)
        Me.OptionsGroup.Controls.Add(Me.GroupButtonThree)
        Me.OptionsGroup.Controls.Add(Me.GroupButtonFour)
        Me.OptionsGroup.Location = New System.Drawing.Point(3, 48)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Size = New System.Drawing.Size(246, 50)
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Passband"
        '
        'GroupButtonOne
        '
        Me.GroupButtonOne.Enabled = False
        Me.GroupButtonOne.Location = New System.Drawing.Point(5, 18)
        Me.GroupButtonOne.Name = "GroupButtonOne"
        Me.GroupButtonOne.Size = New System.Drawing.Size(58, 23)
        Me.GroupButtonOne.TabStop = False
        Me.GroupButtonOne.Text = "Ultra"
        Me.GroupButtonOne.UseVisualStyleBackColor = True
        '
        'GroupButtonTwo
        '
        Me.GroupButtonTwo.Enabled = False
        Me.GroupButtonTwo.Location = New System.Drawing.Point(65, 18)
        Me.GroupButtonTwo.Name = "GroupButtonTwo"
        Me.GroupButtonTwo.Size = New System.Drawing.Size(58, 23)
        Me.GroupButtonTwo.TabStop = False
        Me.GroupButtonTwo.Text = "Narrow"
        Me.GroupButtonTwo.UseVisualStyleBackColor = True
        '
        'GroupButtonThree
        '
        Me.GroupButtonThree.Enabled = False
        Me.GroupButtonThree.Location = New System.Drawing.Point(125, 18)
        Me.GroupButtonThree.Name = "GroupButtonThree"
        Me.GroupButtonThree.Size = New System.Drawing.Size(58, 23)
        Me.GroupButtonThree.TabStop = False
        Me.GroupButtonThree.Text = "Wide"
        Me.GroupButtonThree.UseVisualStyleBackColor = True
        '
        'GroupButtonFour
        '
        Me.GroupButtonFour.Enabled = False
        Me.GroupButtonFour.Location = New System.Drawing.Point(185, 18)
        Me.GroupButtonFour.Name = "GroupButtonFour"
        Me.GroupButtonFour.Size = New System.Drawing.Size(58, 23)
        Me.GroupButtonFour.TabStop = False
        Me.GroupButtonFour.Text = "RTTY"
        Me.GroupButtonFour.UseVisualStyleBackColor = True
        '
        'CallsignListBox
        '
        Me.CallsignListBox.Location = New System.Drawing.Point(3, 3)
        Me.CallsignListBox.Name = "CallsignListBox"
        Me.CallsignListBox.Size = New System.Drawing.Size(160, 108)
        Me.CallsignListBox.TabStop = False
        '
        'ListUpButton
        '
        Me.ListUpButton.Location = New System.Drawing.Point(170, 3)
        Me.ListUpButton.Name = "ListUpButton"
        Me.ListUpButton.Size = New System.Drawing.Size(75, 23)
        Me.ListUpButton.TabStop = False
        Me.ListUpButton.Text = "Up"
        Me.ListUpButton.UseVisualStyleBackColor = True
        '
        'ListRemoveButton
        '
        Me.ListRemoveButton.Location = New System.Drawing.Point(170, 32)
        Me.ListRemoveButton.Name = "ListRemoveButton"
        Me.ListRemoveButton.Size = New System.Drawing.Size(75, 23)
        Me.ListRemoveButton.TabStop = False
        Me.ListRemoveButton.Text = "Remove"
        Me.ListRemoveButton.UseVisualStyleBackColor = True
        '
        'ActiveRadio
        '
        Me.ActiveRadio.Location = New System.Drawing.Point(0, 49)
        Me.ActiveRadio.Name = "ActiveRadio"
        Me.ActiveRadio.Size = New System.Drawing.Size(32, 32)
        Me.ActiveRadio.TabStop = False
        '
        'WaterfallView
        '
        Me.WaterfallView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WaterfallView.Location = New System.Drawing.Point(0, 0)
        Me.WaterfallView.Name = "WaterfallView"
        Me.WaterfallView.Size = New System.Drawing.Size(485, 90)
        Me.WaterfallView.TabStop = False
        '
        'SpectrumView
        '
        Me.SpectrumView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpectrumView.Location = New System.Drawing.Point(0, 0)
        Me.SpectrumView.Name = "SpectrumView"
        Me.SpectrumView.Size = New System.Drawing.Size(485, 57)
        Me.SpectrumView.TabStop = False
        '
        'LevelControl
        '
        Me.LevelControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LevelControl.Location = New System.Drawing.Point(0, 0)
        Me.LevelControl.Name = "LevelControl"
        Me.LevelControl.Size = New System.Drawing.Size(24, 151)
        Me.LevelControl.TabStop = False
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'AnimationTimer
        '
        Me.AnimationTimer.Interval = 1000
        '
        'SendTimer
        '
        Me.SendTimer.Enabled = True
        Me.SendTimer.Interval = 100
        '
        'FrequencyTimer
        '
        Me.FrequencyTimer.Interval = 600
        '
        'StatusTimer
        '
        Me.StatusTimer.Interval = 1000
        '
        'LoadWorker
        '
        Me.LoadWorker.WorkerReportsProgress = True
        Me.LoadWorker.WorkerSupportsCancellation = True
        '
        'FileOpenDialog
        '
        Me.FileOpenDialog.Title = "Send File"
        '
        'FolderDialog
        '
        Me.FolderDialog.Description = "Folder for the received file"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 566)
        Me.Controls.Add(Me.ContentView)
        Me.Controls.Add(Me.MainStatusStrip)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.ActiveRadio)
        Me.MainMenuStrip = Me.MainMenu
        Me.MinimumSize = New System.Drawing.Size(793, 600)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TelteRix"
        AddHandler Me.NewMenuItem.Click, New System.EventHandler(AddressOf Me.SendFileDialog)
        AddHandler Me.RecentMenuItem.Click, New System.EventHandler(AddressOf Me.ReceiveFileDialog)
        AddHandler Me.ExportMenuItem.Click, New System.EventHandler(AddressOf Me.ShowSettingsDialog)
        AddHandler Me.ImportMenuItem.Click, New System.EventHandler(AddressOf Me.ShowAdifImport)
        AddHandler Me.SaveAsMenuItem.Click, New System.EventHandler(AddressOf Me.ShowPrefixImport)
        AddHandler Me.ExitMenuItem.Click, New System.EventHandler(AddressOf Me.ExitApplication)
        AddHandler Me.CutMenuItem.Click, New System.EventHandler(AddressOf Me.ClearReceiveBuffer)
        AddHandler Me.UndoMenuItem.Click, New System.EventHandler(AddressOf Me.ClearTransmitText)
        AddHandler Me.CopyMenuItem.Click, New System.EventHandler(AddressOf Me.CopyReceivedText)
        AddHandler Me.ReplaceMenuItem.Click, New System.EventHandler(AddressOf Me.PasteText)
        AddHandler Me.LayoutMenuItem.Click, New System.EventHandler(AddressOf Me.ToggleWideFilter)
        AddHandler Me.WindowMenuItem.Click, New System.EventHandler(AddressOf Me.ToggleMediumFilter)
        AddHandler Me.AboutMenuItem.Click, New System.EventHandler(AddressOf Me.ToggleNarrowFilter)
        AddHandler Me.HelpTopicItem.Click, New System.EventHandler(AddressOf Me.ToggleUltraNarrowFilter)
        AddHandler Me.PanMenuItem.Click, New System.EventHandler(AddressOf Me.SelectFftType1)
        AddHandler Me.RotateMenuItem.Click, New System.EventHandler(AddressOf Me.SelectFftType0)
        AddHandler Me.LanguageMenuItem.Click, New System.EventHandler(AddressOf Me.OnAfcToggleClick)
        AddHandler Me.FontMenuItem.Click, New System.EventHandler(AddressOf Me.ToggleSnIndicator)
        AddHandler Me.MediaPlayItem.Click, New System.EventHandler(AddressOf Me.PlayBackLongBuffer)
        AddHandler Me.MediaPauseItem.Click, New System.EventHandler(AddressOf Me.PlayBackShortBuffer)
        AddHandler Me.FlipMenuItem.Click, New System.EventHandler(AddressOf Me.ChooseTextColor)
        AddHandler Me.GridMenuItem.Click, New System.EventHandler(AddressOf Me.ShowColorSettings)
        AddHandler Me.SettingsMenuItem.Click, New System.EventHandler(AddressOf Me.ShowQrzLogin)
        AddHandler Me.ThemeMenuItem.Click, New System.EventHandler(AddressOf Me.ShowMacroSettings)
        AddHandler Me.ColorMenuItem.Click, New System.EventHandler(AddressOf Me.ShowAudioSetup)
        AddHandler Me.SizeMenuItem.Click, New System.EventHandler(AddressOf Me.ShowSampleFrequency)
        AddHandler Me.CropMenuItem.Click, New System.EventHandler(AddressOf Me.ShowTxOffsetDialog)
        AddHandler Me.EffectMenuItem.Click, New System.EventHandler(AddressOf Me.ShowRigControl)
        AddHandler Me.TransformMenuItem.Click, New System.EventHandler(AddressOf Me.ShowSerialPortSetup)
        AddHandler Me.BrushMenuItem.Click, New System.EventHandler(AddressOf Me.ShowFskPortSettings)
        AddHandler Me.PenMenuItem.Click, New System.EventHandler(AddressOf Me.OnSettingsClick)
        AddHandler Me.TreeOpenItem.Click, New System.EventHandler(AddressOf Me.ShowSearchText)
        AddHandler Me.ReportMenuItem.Click, New System.EventHandler(AddressOf Me.ToggleVuMeterVisible)
        AddHandler Me.HideToolbarItem.Click, New System.EventHandler(AddressOf Me.ToggleWaterfall)
        AddHandler Me.HelpContentsItem.Click, New System.EventHandler(AddressOf Me.CancelUpdateCheck)
        AddHandler Me.ProfileMenuItem.Click, New System.EventHandler(AddressOf Me.ShowConfigDialog)
        AddHandler Me.FileOpenItem.Click, New System.EventHandler(AddressOf Me.CopySelectionToField)
        AddHandler Me.FileCopyItem.Click, New System.EventHandler(AddressOf Me.FillCallField)
        AddHandler Me.FilePasteItem.Click, New System.EventHandler(AddressOf Me.FillNameField)
        AddHandler Me.FileCutItem.Click, New System.EventHandler(AddressOf Me.SetRstReport)
        AddHandler Me.FileInfoItem.Click, New System.EventHandler(AddressOf Me.AppendToNotes)
        AddHandler Me.FileSortItem.Click, New System.EventHandler(AddressOf Me.FillLocatorField)
        AddHandler Me.SortAscItem.Click, New System.EventHandler(AddressOf Me.FillQthField)
        AddHandler Me.SortDescItem.Click, New System.EventHandler(AddressOf Me.FillCommentField)
        AddHandler Me.ShowGridItem.Click, New System.EventHandler(AddressOf Me.AppendToComment)
        AddHandler Me.ShowRulerItem.Click, New System.EventHandler(AddressOf Me.ClearReceiveText)
        AddHandler Me.NotePasteItem.Click, New System.EventHandler(AddressOf Me.PasteText)
        AddHandler Me.WrapMenuItem.Click, New System.EventHandler(AddressOf Me.CopyReceivedText)
        AddHandler Me.NumberMenuItem.Click, New System.EventHandler(AddressOf Me.ClearTransmitText)
        AddHandler Me.ListOpenItem.Click, New System.EventHandler(AddressOf Me.OnShownResetPanels)
        AddHandler Me.ListRenameItem.Click, New System.EventHandler(AddressOf Me.ChooseFont)
        AddHandler Me.ListCopyItem.Click, New System.EventHandler(AddressOf Me.ChooseColor)
        AddHandler Me.ListExportItem.Click, New System.EventHandler(AddressOf Me.ChooseColors)
        AddHandler Me.NewToolButton.Click, New System.EventHandler(AddressOf Me.ToggleTransmit)
        AddHandler Me.OpenToolButton.Click, New System.EventHandler(AddressOf Me.OnTxRxButtonClick)
        AddHandler Me.SaveToolButton.Click, New System.EventHandler(AddressOf Me.ToggleAfc)
        AddHandler Me.PrintToolButton.Click, New System.EventHandler(AddressOf Me.ToggleSnReadout)
        AddHandler Me.PreviewToolButton.Click, New System.EventHandler(AddressOf Me.OnLayoutCycleClick)
        AddHandler Me.AutoFrequencyButton.Click, New System.EventHandler(AddressOf Me.HandleReporterPanelClick)
        AddHandler Me.FollowCarrierButton.Click, New System.EventHandler(AddressOf Me.ToggleCenterFrequencyTag)
        AddHandler Me.ModeComboBox.SelectedIndexChanged, New System.EventHandler(AddressOf Me.ModeSelectionChanged)
        AddHandler Me.FontCombo.SelectedIndexChanged, New System.EventHandler(AddressOf Me.OnSpeedComboChanged)
        AddHandler Me.BoldToolButton.Click, New System.EventHandler(AddressOf Me.ToggleFilter1200Hz)
        AddHandler Me.ItalicToolButton.Click, New System.EventHandler(AddressOf Me.ToggleFilter500Hz)
        AddHandler Me.UnderlineToolButton.Click, New System.EventHandler(AddressOf Me.ToggleFilter250Hz)
        AddHandler Me.AlignLeftToolButton.Click, New System.EventHandler(AddressOf Me.ToggleFilter100Hz)
        AddHandler Me.ExitToolButton.Click, New System.EventHandler(AddressOf Me.ToggleSplitPanel)
        AddHandler Me.HelpToolButton.Click, New System.EventHandler(AddressOf Me.FocusMainMenu)
        AddHandler Me.StatusLabelTwo.Click, New System.EventHandler(AddressOf Me.OnClearLogClick)
        AddHandler Me.StatusVolumeLabel.Click, New System.EventHandler(AddressOf Me.OnAfcToggleClick)
        AddHandler Me.StatusPathLabel.Click, New System.EventHandler(AddressOf Me.OnSnToggleClick)
        AddHandler Me.SearchButton.Click, New System.EventHandler(AddressOf Me.SaveQsoLogEntry)
        AddHandler Me.LogBox.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.MarkSelectionStarted)
        AddHandler Me.OutputBox.KeyDown, New System.Windows.Forms.KeyEventHandler(AddressOf Me.HandleEditorKeyDown)
        AddHandler Me.OutputBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.HandleEditorKeyPress)
        AddHandler Me.CallsignTextBox.TextChanged, New System.EventHandler(AddressOf Me.OnCallsignChanged)
        AddHandler Me.BandComboBox.SelectedIndexChanged, New System.EventHandler(AddressOf Me.ApplyFrequencySelection)
        AddHandler Me.ExportButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown1)
        AddHandler Me.StopButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown2)
        AddHandler Me.PauseButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown3)
        AddHandler Me.PlayButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown4)
        AddHandler Me.ZoomOutButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown5)
        AddHandler Me.ZoomInButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown6)
        AddHandler Me.RedoButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown7)
        AddHandler Me.UndoButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown8)
        AddHandler Me.ResetButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown9)
        AddHandler Me.ApplyButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown1)
        AddHandler Me.SaveButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown2)
        AddHandler Me.OpenButton.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.OnPanelButtonMouseDown3)
        AddHandler Me.AutoSaveCheck.CheckedChanged, New System.EventHandler(AddressOf Me.OnPageBankToggled)
        AddHandler Me.FieldLabel14.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter1Selected)
        AddHandler Me.NotesBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress1)
        AddHandler Me.FieldLabel1.Click, New System.EventHandler(AddressOf Me.OnPresetCall1Selected)
        AddHandler Me.FieldLabel13.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter2Selected)
        AddHandler Me.PreviewBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress2)
        AddHandler Me.FieldLabel6.Click, New System.EventHandler(AddressOf Me.OnPresetCall2Selected)
        AddHandler Me.FieldLabel12.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter3Selected)
        AddHandler Me.TemplateBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress3)
        AddHandler Me.CallLabel.Click, New System.EventHandler(AddressOf Me.OnPresetCall3Selected)
        AddHandler Me.CallLabel.MouseHover, New System.EventHandler(AddressOf Me.ShowCallLabelTooltip)
        AddHandler Me.FieldLabel11.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter4Selected)
        AddHandler Me.FooterBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress4)
        AddHandler Me.FieldLabel4.Click, New System.EventHandler(AddressOf Me.OnPresetCall4Selected)
        AddHandler Me.FieldLabel4.MouseHover, New System.EventHandler(AddressOf Me.ShowNameLabelTooltip)
        AddHandler Me.FieldLabel10.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter5Selected)
        AddHandler Me.HeaderBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress5)
        AddHandler Me.FieldLabel3.Click, New System.EventHandler(AddressOf Me.OnPresetCall5Selected)
        AddHandler Me.FieldLabel9.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter6Selected)
        AddHandler Me.ResultBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress6)
        AddHandler Me.FieldLabel2.Click, New System.EventHandler(AddressOf Me.OnPresetCall6Selected)
        AddHandler Me.FieldLabel2.MouseHover, New System.EventHandler(AddressOf Me.ShowLocatorTooltip)
        AddHandler Me.FieldLabel8.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter7Selected)
        AddHandler Me.QueryBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress7)
        AddHandler Me.DistanceLabel.Click, New System.EventHandler(AddressOf Me.OnPresetCall7Selected)
        AddHandler Me.DistanceLabel.MouseHover, New System.EventHandler(AddressOf Me.ShowDistanceTooltip)
        AddHandler Me.FieldLabel7.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter8Selected)
        AddHandler Me.ScriptBox.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress8)
        AddHandler Me.FieldLabel15.Click, New System.EventHandler(AddressOf Me.OnPresetCall8Selected)
        AddHandler Me.ItemLabel8.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter9Selected)
        AddHandler Me.EditorBox8.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress1)
        AddHandler Me.BearingLabel.Click, New System.EventHandler(AddressOf Me.OnPresetCall9Selected)
        AddHandler Me.BearingLabel.MouseHover, New System.EventHandler(AddressOf Me.ShowBearingTooltip)
        AddHandler Me.ItemLabel7.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter10Selected)
        AddHandler Me.EditorBox7.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress2)
        AddHandler Me.ItemLabel12.Click, New System.EventHandler(AddressOf Me.OnPresetCall10Selected)
        AddHandler Me.ItemLabel12.MouseHover, New System.EventHandler(AddressOf Me.ShowQthTooltip)
        AddHandler Me.ItemLabel6.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter11Selected)
        AddHandler Me.EditorBox6.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress3)
        AddHandler Me.ItemLabel14.Click, New System.EventHandler(AddressOf Me.OnPresetCall11Selected)
        AddHandler Me.ItemLabel5.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter12Selected)
        AddHandler Me.EditorBox5.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress4)
        AddHandler Me.ItemLabel15.Click, New System.EventHandler(AddressOf Me.OnPresetCall12Selected)
        AddHandler Me.ItemLabel15.MouseHover, New System.EventHandler(AddressOf Me.ShowSquareTooltip)
        AddHandler Me.ItemLabel4.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter13Selected)
        AddHandler Me.EditorBox4.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress5)
        AddHandler Me.ElevationLabel.Click, New System.EventHandler(AddressOf Me.OnPresetCall13Selected)
        AddHandler Me.ElevationLabel.MouseHover, New System.EventHandler(AddressOf Me.ShowElevationTooltip)
        AddHandler Me.ItemLabel3.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter14Selected)
        AddHandler Me.EditorBox3.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress6)
        AddHandler Me.ItemLabel9.Click, New System.EventHandler(AddressOf Me.OnPresetCall14Selected)
        AddHandler Me.ItemLabel2.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter15Selected)
        AddHandler Me.EditorBox2.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress7)
        AddHandler Me.ItemLabel11.Click, New System.EventHandler(AddressOf Me.OnPresetCall15Selected)
        AddHandler Me.ItemLabel1.Click, New System.EventHandler(AddressOf Me.OnCarrierCenter16Selected)
        AddHandler Me.EditorBox1.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.SuppressKeyPress8)
        AddHandler Me.AzimuthLabel.Click, New System.EventHandler(AddressOf Me.OnPresetCall16Selected)
        AddHandler Me.AzimuthLabel.MouseHover, New System.EventHandler(AddressOf Me.ShowAzimuthTooltip)
        AddHandler Me.TuningTrackBar.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf Me.TuningTrackBarMouseUp)
        AddHandler Me.CarrierTrackBar.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf Me.CarrierTrackBarMouseUp)
        AddHandler Me.BrightnessTrack.MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf Me.NoiseLevelMouseUp)
        AddHandler Me.CarrierTrackBar.MouseClick, New System.Windows.Forms.MouseEventHandler(AddressOf Me.CarrierTrackBarLeftClick)
        AddHandler Me.BrightnessTrack.MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Me.NoiseLevelMouseDown)
        AddHandler Me.GroupButtonOne.Click, New System.EventHandler(AddressOf Me.PresetOneClick)
        AddHandler Me.GroupButtonTwo.Click, New System.EventHandler(AddressOf Me.PresetTwoClick)
        AddHandler Me.GroupButtonThree.Click, New System.EventHandler(AddressOf Me.PresetThreeClick)
        AddHandler Me.GroupButtonFour.Click, New System.EventHandler(AddressOf Me.RttyPresetClick)
        AddHandler Me.CallsignListBox.SelectedIndexChanged, New System.EventHandler(AddressOf Me.CallsignListSelected)
        AddHandler Me.CallsignListBox.MouseClick, New System.Windows.Forms.MouseEventHandler(AddressOf Me.CallsignListMouseClick)
        AddHandler Me.ListUpButton.Click, New System.EventHandler(AddressOf Me.MoveCallsignUp)
        AddHandler Me.ListRemoveButton.Click, New System.EventHandler(AddressOf Me.RemoveCallsignClick)
        AddHandler Me.ActiveRadio.OnDrawFFT, AddressOf Me.OnDrawFft
        AddHandler Me.ActiveRadio.OnPTT, AddressOf Me.OnPttChanged
        AddHandler Me.ActiveRadio.OnRxCarrier, AddressOf Me.OnRxCarrierChanged
        AddHandler Me.ActiveRadio.OnRxChar, AddressOf Me.OnRxCharReceived
        AddHandler Me.ActiveRadio.OnTxState, AddressOf Me.OnTxStateChanged
        AddHandler Me.WaterfallView.OnLMouseDown, AddressOf Me.WaterfallMouseDown
        AddHandler Me.WaterfallView.OnLMouseMove, AddressOf Me.WaterfallMouseMove
        AddHandler Me.WaterfallView.OnLMouseUp, AddressOf Me.WaterfallMouseUp
        AddHandler Me.WaterfallView.OnRMouseUp, AddressOf Me.WaterfallRightMouseUp
        AddHandler Me.SpectrumView.OnLMouseDown, AddressOf Me.SpectrumMouseDown
        AddHandler Me.SpectrumView.OnLMouseMove, AddressOf Me.SpectrumMouseMove
        AddHandler Me.SpectrumView.OnLMouseUp, AddressOf Me.SpectrumMouseUp
        AddHandler Me.SpectrumView.OnRMouseUp, AddressOf Me.WaterfallRightMouseUp
        AddHandler Me.LevelControl.OnLMouseUp, AddressOf Me.LevelMouseUp
        AddHandler Me.RefreshTimer.Tick, New System.EventHandler(AddressOf Me.OnSyncTimer)
        AddHandler Me.AnimationTimer.Tick, New System.EventHandler(AddressOf Me.OnSendTimerTick)
        AddHandler Me.SendTimer.Tick, New System.EventHandler(AddressOf Me.SendNextCharacter)
        AddHandler Me.LoadWorker.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf Me.SendRttyQueue)
        AddHandler Me.LoadWorker.ProgressChanged, New System.ComponentModel.ProgressChangedEventHandler(AddressOf Me.OnRttyCharacterSent)
        AddHandler Me.LoadWorker.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf Me.OnRttyTransmitDone)
        AddHandler Me.FrequencyTimer.Tick, New System.EventHandler(AddressOf Me.PollRadioTick)
        AddHandler Me.StatusTimer.Tick, New System.EventHandler(AddressOf Me.UpdateUtcClock)
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.InitializeRadioSession)
        AddHandler Me.Shown, New System.EventHandler(AddressOf Me.RestoreSplitterLayout)
        AddHandler Me.FormClosing, New System.Windows.Forms.FormClosingEventHandler(AddressOf Me.SaveStateOnClose)
        CType(Me.TuningTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BrightnessTrack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.GeneralTab.PerformLayout()
        Me.AdvancedTab.ResumeLayout(False)
        Me.AdvancedTab.PerformLayout()
        Me.ListTab.ResumeLayout(False)
        Me.ListTab.PerformLayout()
        Me.MainTabs.ResumeLayout(False)
        Me.ProjectStoreField.ResumeLayout(False)
        Me.ProjectStoreField.PerformLayout()
        Me.ThumbnailView.Panel1.ResumeLayout(False)
        Me.ThumbnailView.Panel2.ResumeLayout(False)
        Me.ThumbnailView.ResumeLayout(False)
        Me.TimelineView.Panel1.ResumeLayout(False)
        Me.TimelineView.Panel2.ResumeLayout(False)
        Me.TimelineView.ResumeLayout(False)
        Me.PreviewView.Panel1.ResumeLayout(False)
        Me.PreviewView.Panel2.ResumeLayout(False)
        Me.PreviewView.ResumeLayout(False)
        Me.DetailView.Panel1.ResumeLayout(False)
        Me.DetailView.Panel1.PerformLayout()
        Me.DetailView.Panel2.ResumeLayout(False)
        Me.DetailView.Panel2.PerformLayout()
        Me.DetailView.ResumeLayout(False)
        Me.ReceiveSplitPanel.Panel1.ResumeLayout(False)
        Me.ReceiveSplitPanel.Panel2.ResumeLayout(False)
        Me.ReceiveSplitPanel.ResumeLayout(False)
        Me.DetailsView.Panel1.ResumeLayout(False)
        Me.DetailsView.Panel2.ResumeLayout(False)
        Me.DetailsView.ResumeLayout(False)
        Me.RightPane.Panel1.ResumeLayout(False)
        Me.RightPane.Panel1.PerformLayout()
        Me.RightPane.Panel2.ResumeLayout(False)
        Me.RightPane.ResumeLayout(False)
        Me.ContentView.Panel1.ResumeLayout(False)
        Me.ContentView.Panel2.ResumeLayout(False)
        Me.ContentView.ResumeLayout(False)
        Me.MainStatusStrip.ResumeLayout(False)
        Me.MainStatusStrip.PerformLayout()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
