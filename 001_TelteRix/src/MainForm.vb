' Declares the application's main window: a sealed Windows Forms form whose fields hold the menus,
' tool strip, status labels, tabs, text boxes and other controls, plus the helper dialogs, device
' objects and state it works with. Construction follows a fixed order. Field initializers create
' the splash and helper objects, the splash is shown over the form, InitializeComponent builds the
' layout, double-buffered painting styles are applied, and only then is the update checker
' created. Shared fields, including a one-slot semaphore and a public lock object, are common to
' every instance of the form and to every thread. Dispose releases the component container first
' and then lets the Form base class finish its own cleanup.
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend fields can be reached by any code in the same assembly, while the Private ones
    ''' further down are visible only inside MainForm. Every field here without an initializer
    ''' starts as Nothing until it is assigned.
    ''' </summary>
    Friend MainStatusStrip As System.Windows.Forms.StatusStrip
    Friend MainMenu As System.Windows.Forms.MenuStrip
    Friend FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ContentView, PreviewView, LeftPane, RightPane, DetailView, TimelineView and ThumbnailView
    ''' all share the DocumentView type, so code written against one of them works with the others.
    ''' </summary>
    Friend ContentView As DocumentView
    Friend StatusFrequencyLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend PreviewView As DocumentView
    Friend ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend OptionsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend TreeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend TreeOpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend TreeDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend ListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend ListOpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend ListRenameItem As System.Windows.Forms.ToolStripMenuItem
    Friend ListCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend ListSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend ListExportItem As System.Windows.Forms.ToolStripMenuItem
    Friend ListSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' RefreshTimer, AnimationTimer, SendTimer, FrequencyTimer and StatusTimer are Windows Forms
    ''' timers. Their Tick events are raised on the UI thread, so handlers may touch controls
    ''' directly without Invoke, but a slow handler also stalls the window.
    ''' </summary>
    Friend RefreshTimer As System.Windows.Forms.Timer
    Private RecentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend StatusPathLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusSizeLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusTimeLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusStateLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend LeftPane As DocumentView
    Friend RightPane As DocumentView
    Friend SearchLabel As System.Windows.Forms.Label
    Friend SearchButton As System.Windows.Forms.Button
    Friend NextButton As System.Windows.Forms.Button
    Friend PrevButton As System.Windows.Forms.Button
    Friend OperatorNameBox As System.Windows.Forms.TextBox
    Friend ReplaceInput As System.Windows.Forms.TextBox
    Friend ReplaceLabel As System.Windows.Forms.Label
    Friend BandComboBox As System.Windows.Forms.ComboBox
    Friend ModeLabel As System.Windows.Forms.Label
    Friend WidthInput As System.Windows.Forms.TextBox
    Friend WidthLabel As System.Windows.Forms.Label
    Friend HeightInput As System.Windows.Forms.TextBox
    Friend HeightLabel As System.Windows.Forms.Label
    Friend DepthInput As System.Windows.Forms.TextBox
    Friend DepthLabel As System.Windows.Forms.Label
    Friend ScaleLabel As System.Windows.Forms.Label
    Friend CallsignTextBox As System.Windows.Forms.TextBox
    Friend OffsetLabel As System.Windows.Forms.Label
    Friend DetailView As DocumentView
    Friend AutoSaveCheck As System.Windows.Forms.CheckBox
    Friend OpenButton As System.Windows.Forms.Button
    Friend SaveButton As System.Windows.Forms.Button
    Friend ApplyButton As System.Windows.Forms.Button
    Friend ResetButton As System.Windows.Forms.Button
    Friend UndoButton As System.Windows.Forms.Button
    Friend RedoButton As System.Windows.Forms.Button
    Friend ZoomInButton As System.Windows.Forms.Button
    Friend ZoomOutButton As System.Windows.Forms.Button
    Friend PlayButton As System.Windows.Forms.Button
    Friend PauseButton As System.Windows.Forms.Button
    Friend StopButton As System.Windows.Forms.Button
    Friend ExportButton As System.Windows.Forms.Button
    ''' <summary>
    ''' ActiveRadio, PreviewPlayer, LevelControl, WaterfallView and SpectrumView come from the
    ''' AxMMVARILib namespace. ActiveRadio is Friend while PreviewPlayer further down is Private, so
    ''' only ActiveRadio can be reached from elsewhere in the assembly.
    ''' </summary>
    Friend ActiveRadio As AxMMVARILib.AxMMVARI
    Friend MediaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend MediaSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend MediaPlayItem As System.Windows.Forms.ToolStripMenuItem
    Friend MediaPauseItem As System.Windows.Forms.ToolStripMenuItem
    Friend MediaSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend MediaStopItem As System.Windows.Forms.ToolStripMenuItem
    Friend StatusFrameLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusFpsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusVolumeLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusDurationLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend NoteInput As System.Windows.Forms.TextBox
    Friend NoteLabel As System.Windows.Forms.Label
    Friend StatusCursorLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend StatusFilterLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend ThemeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend LanguageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend FontMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend ColorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend SizeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend LayoutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WindowMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend HelpTopicItem As System.Windows.Forms.ToolStripMenuItem
    Friend TimelineView As DocumentView
    Friend LevelControl As AxMMVARILib.AxXMMVLvl
    Friend ThumbnailView As DocumentView
    Friend WaterfallView As AxMMVARILib.AxXMMVView
    Friend SpectrumView As AxMMVARILib.AxXMMVView
    Friend ZoomMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend PanMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend RotateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend FlipMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend CropMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend EffectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend TransformMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ColorPicker and FontPicker are common dialogs. The chosen value is read from their Color and
    ''' Font properties, and it is only meaningful when ShowDialog returns DialogResult.OK.
    ''' </summary>
    Friend ColorPicker As System.Windows.Forms.ColorDialog
    Friend BrushMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend PenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend EraserMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend FontPicker As System.Windows.Forms.FontDialog
    Friend AnimationTimer As System.Windows.Forms.Timer
    Friend SendTimer As System.Windows.Forms.Timer
    Friend GridMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' GeneralTab, AdvancedTab and ListTab are TabPage fields. A page is shown only once it is in
    ''' the TabPages collection of a TabControl such as MainTabs.
    ''' </summary>
    Friend MainTabs As System.Windows.Forms.TabControl
    Friend GeneralTab As System.Windows.Forms.TabPage
    Friend GeneralNameLabel As System.Windows.Forms.Label
    Friend GeneralTypeLabel As System.Windows.Forms.Label
    Friend GeneralSizeLabel As System.Windows.Forms.Label
    Friend AdvancedTab As System.Windows.Forms.TabPage
    Friend FrequencyLabel As System.Windows.Forms.Label
    Friend AdvancedLabelTwo As System.Windows.Forms.Label
    Friend AdvancedLabelThree As System.Windows.Forms.Label
    Friend AdvancedLabelFour As System.Windows.Forms.Label
    Friend FrequencyTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' TrackBar values are whole numbers kept between Minimum and Maximum. Any finer quantity
    ''' driven by BrightnessTrack, CarrierTrackBar or TuningTrackBar has to be scaled from that
    ''' integer range.
    ''' </summary>
    Friend BrightnessTrack As System.Windows.Forms.TrackBar
    Friend CarrierTrackBar As System.Windows.Forms.TrackBar
    Friend TuningTrackBar As System.Windows.Forms.TrackBar
    Friend OptionsGroup As System.Windows.Forms.GroupBox
    Friend GroupButtonOne As System.Windows.Forms.Button
    Friend GroupButtonTwo As System.Windows.Forms.Button
    Friend GroupButtonThree As System.Windows.Forms.Button
    Friend GroupButtonFour As System.Windows.Forms.Button
    ''' <summary>
    ''' LoadWorker runs its DoWork handler on a thread-pool thread. Only ProgressChanged and
    ''' RunWorkerCompleted come back on the thread that called RunWorkerAsync, so controls must not
    ''' be touched inside DoWork.
    ''' </summary>
    Friend LoadWorker As System.ComponentModel.BackgroundWorker
    Friend ListTab As System.Windows.Forms.TabPage
    Friend ListRefreshButton As System.Windows.Forms.Button
    ''' <summary>
    ''' ListBox items are indexed from 0, and SelectedIndex is -1 when nothing is selected. Code
    ''' that moves or removes the selected entry has to handle that value.
    ''' </summary>
    Friend CallsignListBox As System.Windows.Forms.ListBox
    Friend ListAddButton As System.Windows.Forms.Button
    Friend ListRemoveButton As System.Windows.Forms.Button
    Friend ListUpButton As System.Windows.Forms.Button
    Friend ListDownButton As System.Windows.Forms.Button
    Friend FileContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend FileOpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend FileCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend FilePasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend FileCutItem As System.Windows.Forms.ToolStripMenuItem
    Friend FileInfoItem As System.Windows.Forms.ToolStripMenuItem
    Friend FileSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend FileSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend FileSortItem As System.Windows.Forms.ToolStripMenuItem
    Friend FileFilterItem As System.Windows.Forms.ToolStripMenuItem
    'Windows フォーム デザイナーで必要です。
    Private Components As System.ComponentModel.IContainer
    ''' <summary>
    ''' MainToolTip and the ButtonTip fields are separate ToolTip components, and each keeps its own
    ''' text per control. A control registered with two of them can therefore carry two different
    ''' tips.
    ''' </summary>
    Private MainToolTip As System.Windows.Forms.ToolTip
    Private LockOffsetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private LogoBox As System.Windows.Forms.PictureBox
    Private ReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private FolderDialog As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' FileOpenDialog and OpenFileDialogSecond are two distinct OpenFileDialog fields. Each keeps
    ''' its own Filter, InitialDirectory and FileName between uses.
    ''' </summary>
    Private FileOpenDialog As System.Windows.Forms.OpenFileDialog
    Private DebugMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ProjectStoreField is the only DoubleBufferedPanel field in the form.
    ''' </summary>
    Private ProjectStoreField As DoubleBufferedPanel
    Private LookupNameBox As System.Windows.Forms.TextBox
    Private AddressBox As System.Windows.Forms.TextBox
    Private StateBox As System.Windows.Forms.TextBox
    Private TitleLabel As System.Windows.Forms.Label
    Private AuthorLabel As System.Windows.Forms.Label
    Private CommentInput As System.Windows.Forms.TextBox
    Private CommentLabel As System.Windows.Forms.Label
    Private DateLabel As System.Windows.Forms.Label
    Private TimeLabel As System.Windows.Forms.Label
    Private TimeInput As System.Windows.Forms.TextBox
    Private DateInput As System.Windows.Forms.TextBox
    Private LocationLabel As System.Windows.Forms.Label
    Private GridSquareBox As System.Windows.Forms.TextBox
    Private UrlLabel As System.Windows.Forms.Label
    Private UrlInput As System.Windows.Forms.TextBox
    Private KeywordLabel As System.Windows.Forms.Label
    Private KeywordInput As System.Windows.Forms.TextBox
    Private LicenseLabel As System.Windows.Forms.Label
    Private ProfileMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ReceiveSplitPanel and DetailsView are DocumentView instances like the views above, but
    ''' Private. DetailsView is a different field from the Friend DetailView declared earlier.
    ''' </summary>
    Private ReceiveSplitPanel As DocumentView
    Private DetailsView As DocumentView
    ''' <summary>
    ''' LogBox and OutputBox are the only Friend RichTextBox fields. The other rich text boxes,
    ''' including EditorBox1 to EditorBox8, are Private to MainForm.
    ''' </summary>
    Friend LogBox As System.Windows.Forms.RichTextBox
    Friend OutputBox As System.Windows.Forms.RichTextBox
    Private NotesBox As System.Windows.Forms.RichTextBox
    Private ScriptBox As System.Windows.Forms.RichTextBox
    Private QueryBox As System.Windows.Forms.RichTextBox
    Private ResultBox As System.Windows.Forms.RichTextBox
    Private HeaderBox As System.Windows.Forms.RichTextBox
    Private FooterBox As System.Windows.Forms.RichTextBox
    Private TemplateBox As System.Windows.Forms.RichTextBox
    Private PreviewBox As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' FieldLabel1 to FieldLabel15 are numbered in sequence, except that slot 5 is named CallLabel.
    ''' Code that looks the labels up by name must allow for that gap.
    ''' </summary>
    Private FieldLabel1 As System.Windows.Forms.Label
    Private FieldLabel2 As System.Windows.Forms.Label
    Private FieldLabel3 As System.Windows.Forms.Label
    Private FieldLabel4 As System.Windows.Forms.Label
    Private CallLabel As System.Windows.Forms.Label
    Private FieldLabel6 As System.Windows.Forms.Label
    Private FieldLabel7 As System.Windows.Forms.Label
    Private FieldLabel8 As System.Windows.Forms.Label
    Private FieldLabel9 As System.Windows.Forms.Label
    Private FieldLabel10 As System.Windows.Forms.Label
    Private FieldLabel11 As System.Windows.Forms.Label
    Private FieldLabel12 As System.Windows.Forms.Label
    Private FieldLabel13 As System.Windows.Forms.Label
    Private FieldLabel14 As System.Windows.Forms.Label
    Private FieldLabel15 As System.Windows.Forms.Label
    Private DistanceLabel As System.Windows.Forms.Label
    Private NewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private PrintPreviewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private RedoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private EditSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Private NoteContextMenu As System.Windows.Forms.ContextMenuStrip
    Private NotePasteItem As System.Windows.Forms.ToolStripMenuItem
    Private PasswordInput As System.Windows.Forms.TextBox
    Private PasswordLabel As System.Windows.Forms.Label
    Private FindMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private ReplaceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private GotoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private BookmarkMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private TodoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private SaveFileDialogMain As System.Windows.Forms.SaveFileDialog
    Private OpenFileDialogSecond As System.Windows.Forms.OpenFileDialog
    Private ToolSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Private WrapMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private NumberMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private ToolSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Private StatusMessageLabel As System.Windows.Forms.ToolStripStatusLabel
    Private StatusProgressLabel As System.Windows.Forms.ToolStripStatusLabel
    Private StatusTimer As System.Windows.Forms.Timer
    Private StatusModeLabel As System.Windows.Forms.ToolStripStatusLabel
    Private StatusEncodingLabel As System.Windows.Forms.ToolStripStatusLabel
    Private SpellMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Private AutoLookupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private RecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private MacroStopItem As System.Windows.Forms.ToolStripMenuItem
    Private MacroPlayItem As System.Windows.Forms.ToolStripMenuItem
    Private MacroLoopItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These ToolStripButton, ToolStripLabel, ToolStripComboBox and separator fields are items, not
    ''' controls. They appear only once added to the Items of a ToolStrip such as MainToolStrip,
    ''' which is declared after them.
    ''' </summary>
    Friend NewToolButton As System.Windows.Forms.ToolStripButton
    Friend OpenToolButton As System.Windows.Forms.ToolStripButton
    Friend ToolSeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend SaveToolButton As System.Windows.Forms.ToolStripButton
    Friend PrintToolButton As System.Windows.Forms.ToolStripButton
    Friend PreviewToolButton As System.Windows.Forms.ToolStripButton
    Private ToolSeparatorFour As System.Windows.Forms.ToolStripSeparator
    Private AutoFrequencyButton As System.Windows.Forms.ToolStripButton
    Private CopyToolButton As System.Windows.Forms.ToolStripButton
    Private ToolSeparatorFive As System.Windows.Forms.ToolStripSeparator
    Friend LockTxButton As System.Windows.Forms.ToolStripButton
    Private FollowCarrierButton As System.Windows.Forms.ToolStripButton
    Friend ToolSeparatorSix As System.Windows.Forms.ToolStripSeparator
    Friend ZoomLabel As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' ModeComboBox and FontCombo are ToolStripComboBox items; each wraps a ComboBox that is
    ''' reachable through its ComboBox property.
    ''' </summary>
    Friend ModeComboBox As System.Windows.Forms.ToolStripComboBox
    Private FontLabel As System.Windows.Forms.ToolStripLabel
    Private FontCombo As System.Windows.Forms.ToolStripComboBox
    Friend ToolSeparatorSeven As System.Windows.Forms.ToolStripSeparator
    Friend BoldToolButton As System.Windows.Forms.ToolStripButton
    Friend ItalicToolButton As System.Windows.Forms.ToolStripButton
    Friend UnderlineToolButton As System.Windows.Forms.ToolStripButton
    Friend AlignLeftToolButton As System.Windows.Forms.ToolStripButton
    Friend AlignCenterToolButton As System.Windows.Forms.ToolStripButton
    Friend ToolSeparatorEight As System.Windows.Forms.ToolStripSeparator
    Friend BulletToolButton As System.Windows.Forms.ToolStripButton
    Friend NumberToolButton As System.Windows.Forms.ToolStripButton
    Friend IndentToolButton As System.Windows.Forms.ToolStripButton
    Friend ToolSeparatorNine As System.Windows.Forms.ToolStripSeparator
    Private HelpToolButton As System.Windows.Forms.ToolStripButton
    Private AboutToolButton As System.Windows.Forms.ToolStripButton
    Private ToolSeparatorTen As System.Windows.Forms.ToolStripSeparator
    Private ExitToolButton As System.Windows.Forms.ToolStripButton
    Friend SearchToolButton As System.Windows.Forms.ToolStripButton
    Friend MainToolStrip As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' ItemLabel1 to ItemLabel15 leave gaps: slot 10 is BearingLabel, slot 13 is AzimuthLabel, and
    ''' ElevationLabel follows ItemLabel15. Lookups by numbered name must skip those slots.
    ''' </summary>
    Private ItemLabel1 As System.Windows.Forms.Label
    Private ItemLabel2 As System.Windows.Forms.Label
    Private ItemLabel3 As System.Windows.Forms.Label
    Private ItemLabel4 As System.Windows.Forms.Label
    Private ItemLabel5 As System.Windows.Forms.Label
    Private ItemLabel6 As System.Windows.Forms.Label
    Private ItemLabel7 As System.Windows.Forms.Label
    Private ItemLabel8 As System.Windows.Forms.Label
    Private EditorBox1 As System.Windows.Forms.RichTextBox
    Private EditorBox2 As System.Windows.Forms.RichTextBox
    Private EditorBox3 As System.Windows.Forms.RichTextBox
    Private EditorBox4 As System.Windows.Forms.RichTextBox
    Private EditorBox5 As System.Windows.Forms.RichTextBox
    Private EditorBox6 As System.Windows.Forms.RichTextBox
    Private EditorBox7 As System.Windows.Forms.RichTextBox
    Private EditorBox8 As System.Windows.Forms.RichTextBox
    Private ExportPdfItem As System.Windows.Forms.ToolStripMenuItem
    Private ItemLabel9 As System.Windows.Forms.Label
    Private BearingLabel As System.Windows.Forms.Label
    Private ItemLabel11 As System.Windows.Forms.Label
    Private ItemLabel12 As System.Windows.Forms.Label
    Private AzimuthLabel As System.Windows.Forms.Label
    Private ItemLabel14 As System.Windows.Forms.Label
    Private ItemLabel15 As System.Windows.Forms.Label
    Private ElevationLabel As System.Windows.Forms.Label
    Private SortAscItem As System.Windows.Forms.ToolStripMenuItem
    Private SortDescItem As System.Windows.Forms.ToolStripMenuItem
    Private ShowGridItem As System.Windows.Forms.ToolStripMenuItem
    Private ShowRulerItem As System.Windows.Forms.ToolStripMenuItem
    Friend ViewSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Private HideToolbarItem As System.Windows.Forms.ToolStripMenuItem
    Private ShowStatusBarItem As System.Windows.Forms.ToolStripMenuItem
    Private FullScreenItem As System.Windows.Forms.ToolStripMenuItem
    Private ZenModeItem As System.Windows.Forms.ToolStripMenuItem
    Private ViewSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Private HintLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' ButtonTip1 to ButtonTip21 also leave gaps: slot 10 is BearingLabelToolTip and slot 17 is
    ''' AzimuthLabelToolTip. HelpContentsItem, a menu item, sits between AzimuthLabelToolTip and
    ''' ButtonTip18.
    ''' </summary>
    Private ButtonTip1 As System.Windows.Forms.ToolTip
    Private ButtonTip2 As System.Windows.Forms.ToolTip
    Private ButtonTip3 As System.Windows.Forms.ToolTip
    Private ButtonTip4 As System.Windows.Forms.ToolTip
    Private ButtonTip5 As System.Windows.Forms.ToolTip
    Private ButtonTip6 As System.Windows.Forms.ToolTip
    Private ButtonTip7 As System.Windows.Forms.ToolTip
    Private ButtonTip8 As System.Windows.Forms.ToolTip
    Private ButtonTip9 As System.Windows.Forms.ToolTip
    Private BearingLabelToolTip As System.Windows.Forms.ToolTip
    Private ButtonTip11 As System.Windows.Forms.ToolTip
    Private ButtonTip12 As System.Windows.Forms.ToolTip
    Private ButtonTip13 As System.Windows.Forms.ToolTip
    Private ButtonTip14 As System.Windows.Forms.ToolTip
    Private ButtonTip15 As System.Windows.Forms.ToolTip
    Private ButtonTip16 As System.Windows.Forms.ToolTip
    Private AzimuthLabelToolTip As System.Windows.Forms.ToolTip
    Private HelpContentsItem As System.Windows.Forms.ToolStripMenuItem
    Private ButtonTip18 As System.Windows.Forms.ToolTip
    Private ButtonTip19 As System.Windows.Forms.ToolTip
    Private ButtonTip20 As System.Windows.Forms.ToolTip
    Private ButtonTip21 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' The dialog, lookup and store fields from here to AudioDevices have no initializer, so they
    ''' stay Nothing until assigned. This differs from the helpers created with New further down.
    ''' </summary>
    Private TransmitFileDialog As TransmitFileForm
    Private PrefixImportDialog As PrefixImportForm
    Private PrefixFinder As PrefixLookup
    Private BandPlanDialog As BandConfigForm
    Private FskPortDialog As FskPortSettingsForm
    Private LptPortDialog As PortSettingsForm
    Private SampleFrequencyDialog As SampleFrequencyForm
    Private TxOffsetDialog As TxOffsetForm
    Private BandPlan As BandConfigStore
    ''' <summary>
    ''' RxCallDecoder is one more CwCallsignDecoder slot, separate from the sixteen ChannelDecoder
    ''' fields and from LogSearchDecoder, and it also starts as Nothing.
    ''' </summary>
    Private RxCallDecoder As CwCallsignDecoder
    Private PskReporter As PskReporterNative
    Private MacroEditor As MacroEditorForm
    Private OperatorInfoDialog As OperatorInfoForm
    Private RigControlDialog As RigControlForm
    Private SerialPttDialog As SerialPortSetupForm
    Private PreviewPlayer As AxMMVARILib.AxMMVARI
    Private AudioDevices As ConfigHost
    ''' <summary>
    ''' ReadOnly means UpdateCheck can only be assigned inside New. It is created after
    ''' InitializeComponent and the style changes, so the checker always receives a fully built
    ''' form.
    ''' </summary>
    Private ReadOnly UpdateCheck As UpdateChecker
    ''' <summary>
    ''' ViewIndex, ActiveIndex and LastIndex start at 0, which is a valid first index and not a
    ''' sentinel such as -1. Before assignment, their value alone cannot tell "not yet set" apart
    ''' from "first item".
    ''' </summary>
    Private ViewIndex As Integer
    ''' <summary>
    ''' IsInitialized and the other Boolean flags (IsDragging, IsLoaded, IsDirty, IsBusy and
    ''' bFrameCollapsed2) all start as False.
    ''' </summary>
    Private IsInitialized As Boolean
    Private ActiveIndex As Integer
    ''' <summary>
    ''' Unlike LogSearchDecoder, these sixteen slots are not created here and stay Nothing until
    ''' assigned.
    ''' </summary>
    Private ChannelDecoder1 As CwCallsignDecoder
    Private ChannelDecoder2 As CwCallsignDecoder
    Private ChannelDecoder3 As CwCallsignDecoder
    Private ChannelDecoder4 As CwCallsignDecoder
    Private ChannelDecoder5 As CwCallsignDecoder
    Private ChannelDecoder6 As CwCallsignDecoder
    Private ChannelDecoder7 As CwCallsignDecoder
    Private ChannelDecoder8 As CwCallsignDecoder
    Private ChannelDecoder9 As CwCallsignDecoder
    Private ChannelDecoder10 As CwCallsignDecoder
    Private ChannelDecoder11 As CwCallsignDecoder
    Private ChannelDecoder12 As CwCallsignDecoder
    Private ChannelDecoder13 As CwCallsignDecoder
    Private ChannelDecoder14 As CwCallsignDecoder
    Private ChannelDecoder15 As CwCallsignDecoder
    Private ChannelDecoder16 As CwCallsignDecoder
    ''' <summary>
    ''' ZoomLevel starts at 0.0 until assigned, so any size multiplied by it before then comes out
    ''' 0. For example, 200 times ZoomLevel gives 0.
    ''' </summary>
    Private ZoomLevel As Double
    ''' <summary>
    ''' HighlightColor, BorderColor and GridColor have no initializer, so they hold the default
    ''' Color value, Color.Empty, whose IsEmpty is True. BackdropColor below is the only color given
    ''' a starting value.
    ''' </summary>
    Private HighlightColor As System.Drawing.Color
    Private BorderColor As System.Drawing.Color
    Private GridColor As System.Drawing.Color
    ''' <summary>
    ''' RowHeight and ColumnWidth start at 0 until assigned.
    ''' </summary>
    Private RowHeight As Integer
    Private ColumnWidth As Integer
    ''' <summary>
    ''' CanvasGraphics keeps a Graphics object across calls. A Graphics obtained from CreateGraphics
    ''' draws straight to the window and is not covered by the double buffering set up in New.
    ''' </summary>
    Private CanvasGraphics As System.Drawing.Graphics
    Private SelectionStart As Integer
    Private SelectionLength As Integer
    Private LastIndex As Integer
    Private IsDragging As Boolean
    Private IsLoaded As Boolean
    Private IsDirty As Boolean
    Private DownloadProgress As DownloadProgressForm
    Private IsBusy As Boolean
    Private bFrameCollapsed2 As Boolean

    ''' <summary>
    ''' Declare Ansi marshals pszFile as an ANSI string, matching the A-suffixed entry point named
    ''' in Alias. The handle and both command arguments cross as 32-bit Integers. The entry point in
    ''' hhctrl.ocx is resolved on the first call, so a missing library surfaces as an exception at
    ''' that call rather than when the form loads.
    ''' </summary>
    Private Declare Ansi Function HtmlHelpA Lib "hhctrl.ocx" Alias _
    "HtmlHelpA" (ByVal hwndCaller As Integer, _
    ByVal pszFile As String, ByVal uCommand As Integer, _
    ByVal dwData As Integer) As Integer

    ''' <summary>
    ''' These instance initializers run in declaration order, after the Form base constructor and
    ''' before InitializeComponent. Every MainForm instance therefore gets its own Splash, Qrz,
    ''' StateNames, LogSearchDecoder, CatControl, FskPort and LptPort, and any work their
    ''' constructors do happens before the layout exists.
    ''' </summary>
    Private Splash As New SplashForm()
    Private Qrz As New QrzClient()
    Private StateNames As New NameLookup()
    Private LogSearchDecoder As New CwCallsignDecoder()
    ''' <summary>
    ''' BackdropColor is the only color field given a value, Black, before the constructor body
    ''' runs.
    ''' </summary>
    Private BackdropColor As System.Drawing.Color = System.Drawing.Color.Black
    ''' <summary>
    ''' The bound 65535 is an upper index, so the array holds 65,536 Chars, 131,072 bytes at two
    ''' bytes each, all Chr(0) at first. It is allocated for each instance, separately from
    ''' SharedCharBuffer.
    ''' </summary>
    Private CharBuffer(65535) As Char
    Private SearchText As String = ""
    ''' <summary>
    ''' Short holds -32,768 to 32,767. Assigning a larger Integer to LineSpacing or TabWidth raises
    ''' OverflowException under Visual Basic's default overflow checking.
    ''' </summary>
    Private LineSpacing As Short = 1
    Private TabWidth As Short = 154
    Private FontSize As Integer = 97
    Private ReplaceText As String = ""
    ''' <summary>
    ''' CatControl, FskPort and LptPort are created with New for every form instance, even if their
    ''' features are never used.
    ''' </summary>
    Private CatControl As New RigController2()
    Private CurrentPath As String = ""
    Private RetryLimit As Integer = 22
    Private TimeoutMs As Integer = 1500
    ''' <summary>
    ''' ColumnWidths(6) declares indexes 0 through 6, which is seven Integers, all starting at 0.
    ''' </summary>
    Private ColumnWidths(6) As Integer
    Private DelayMs As Integer = 3500
    Private FskPort As New SerialPortController()
    Private LptPort As New ParallelPort()

    ''' <summary>
    ''' The order inside New matters. InitializeComponent must run before SetStyle and before
    ''' UpdateCheck is created, because both act on the form that InitializeComponent fills in.
    ''' </summary>
    Public Sub New()

        ' The splash is shown before InitializeComponent so it is on screen while the layout is
        ' built. Splash can be used here because field initializers run before the first statement
        ' of New.
        Splash.ShowOver(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' UserPaint lets the form paint itself, and AllPaintingInWmPaint folds the background
        ' erase into the paint pass. DoubleBuffer draws into an off-screen buffer before copying
        ' it to the screen, and together the three flags cut flicker. AllPaintingInWmPaint has
        ' effect only when UserPaint is also set, which is why both are passed together.
        Me.SetStyle(ControlStyles.UserPaint Or _
        ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.DoubleBuffer, True)
        ' UpdateStyles reapplies the control's styles so the SetStyle change takes effect at once,
        ' including on a window handle that may already exist.
        Me.UpdateStyles()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        UpdateCheck = New UpdateChecker(Me)

    End Sub

    ''' <summary>
    ''' Semaphore(1, 1) starts with one free slot and allows at most one, so a second WaitOne blocks
    ''' until the holder calls Release. A Release made while the count is already 1 throws
    ''' SemaphoreFullException. Because it is Shared and unnamed, it coordinates every MainForm
    ''' instance and thread in this process.
    ''' </summary>
    Private Shared LoadLock As New System.Threading.Semaphore(1, 1)
    ''' <summary>
    ''' IsRunning starts True and IsCancelled starts False. Being Shared, one write is seen by every
    ''' MainForm instance.
    ''' </summary>
    Private Shared IsRunning As Boolean = True
    ''' <summary>
    ''' SharedCharBuffer has the same 65,536-element size as CharBuffer, but it is allocated once
    ''' for the type instead of once per form.
    ''' </summary>
    Private Shared SharedCharBuffer(65535) As Char
    ''' <summary>
    ''' ActiveCount, PendingCount, RetryCount and ErrorCount start at 0 and are shared by all
    ''' instances. Updates from more than one thread need Interlocked or a lock such as SyncRoot for
    ''' the counts to stay exact.
    ''' </summary>
    Private Shared ActiveCount As Integer = 0
    Private Shared PendingCount As Integer = 0
    ''' <summary>
    ''' SharedIndexBuffer holds 65,536 Integers, which is 262,144 bytes, allocated once for the
    ''' type. It uses the same 0 to 65535 index range as SharedCharBuffer, so one index can address
    ''' both arrays.
    ''' </summary>
    Private Shared SharedIndexBuffer(65535) As Integer
    Private Shared RetryCount As Integer = 0
    Private Shared ErrorCount As Integer = 0
    Private Shared IsCancelled As Boolean = False
    ''' <summary>
    ''' SyncRoot is Public Shared, so any code that can see MainForm can SyncLock on this same
    ''' object. Every lock taken on it, here or elsewhere, serializes against all the others.
    ''' </summary>
    Public Shared SyncRoot As New Object()
    ''' <summary>
    ''' BasePath is Public Shared and writable from anywhere. A value set by one caller is the value
    ''' every MainForm instance reads.
    ''' </summary>
    Public Shared BasePath As String = ""

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the Form
        ' still releases its window handle and child controls.
        Try
            ' disposing is True for an explicit Dispose call and False on the finalizer path, so
            ' managed objects such as Components are touched only in the first case. The Nothing
            ' check covers a form whose container was never created.
            If disposing AndAlso Components IsNot Nothing Then
                ' Disposing the container disposes each component that was added to it, which is
                ' how non-control items such as timers and tooltips are released when they were
                ' registered there.
                Components.Dispose()
            End If
        Finally
            ' Form.Dispose runs last: it disposes the child controls in Controls and destroys the
            ' window handle, after the container's components have been released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
