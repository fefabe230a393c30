/*
 * Holds one set of application preferences read from a single-row XML table and writes it back to
 * the same file. The constructor loads the file into a DataSet, keeps its first row, and converts
 * each column into a typed field. Whenever a column is absent or its text does not convert, it
 * falls back to a fixed default. Callers read and replace values through plain properties, and
 * Save turns every field back into text in that same row before rewriting the file with its
 * schema. Save relies on the DataSet and path set by the constructor, so it is called on an
 * instance whose constructor has succeeded.
 */
using System;
using System.Data;
using System.Drawing;
using System.ComponentModel;


namespace MigratePreferences
{
    /// <summary>
    /// Each instance owns its own DataSet and file path. Two instances built on different folders,
    /// as in ConvertPreferences, share nothing except any Font objects assigned between them.
    /// </summary>
    public class Preferences
    {
        /// <summary>
        /// Full path of the XML file, formed once in the constructor; the same file is both read
        /// and overwritten, so saving never creates a second file.
        /// </summary>
        string preferences_XMLPath;
        /// <summary>
        /// Whatever tables the file defines are loaded, but only the first table and its first row
        /// are ever read or written.
        /// </summary>
        DataSet preferences_ds = new DataSet();
        /// <summary>
        /// Cached first row used while parsing; Save reaches the same row again through
        /// Tables[0].Rows[0].
        /// </summary>
        DataRow preferences_dr;
                
        public Preferences(string xmlpath)
        {
            // xmlpath is a folder and the file name is appended after a backslash, so for a folder
            // ending in Old the file read is Old\Preferences.xml.
            preferences_XMLPath = xmlpath + "\\Preferences.xml";


            // Unlike the per-column reads below, nothing guards these two steps: a missing file, a
            // file without a table, or a table without rows throws out of the constructor.
            // MigratePreferences relies on its own catch to skip that profile.
            preferences_ds.ReadXml(preferences_XMLPath);

            preferences_dr = preferences_ds.Tables[0].Rows[0];

            // Each column is read inside its own try, so one bad value affects only its own field.
            // A missing column makes the indexer throw, text that int.Parse rejects throws too,
            // and either way the catch stores the default. For example, WindowLocationX holding
            // abc gives X = 78 while Y is still parsed. X and Y are set one at a time on the
            // field, which a struct allows through the field but not through the property.
            try { m_WindowLocation.X = int.Parse(preferences_dr["WindowLocationX"].ToString()); }
            catch { m_WindowLocation.X = 78; }
            try { m_WindowLocation.Y = int.Parse(preferences_dr["WindowLocationY"].ToString()); }
            catch { m_WindowLocation.Y = 60; }
            try { m_WindowSize.Height = int.Parse(preferences_dr["WindowSizeHeight"].ToString()); }
            catch { m_WindowSize.Height = 600; }
            try { m_WindowSize.Width = int.Parse(preferences_dr["WindowSizeWidth"].ToString()); }
            catch { m_WindowSize.Width = 785; }
            // Color.FromName does not throw on an unknown name, so this catch is reached mainly
            // when the column is absent; an unknown name yields a Color whose ARGB value is zero
            // rather than the default.
            try { m_RxWindowBackgroundColor = Color.FromName(preferences_dr["RxWindowBackgroundColor"].ToString()); }
            catch { m_RxWindowBackgroundColor = (Color.FromName("White")); }
            try { m_TxWindowBackgroundColor = Color.FromName(preferences_dr["TxWindowBackgroundColor"].ToString()); }
            catch { m_TxWindowBackgroundColor = (Color.FromName("White")); }
            try { m_MCDEvenBackgroundColor = Color.FromName(preferences_dr["MCDEvenBackgroundColor"].ToString()); }
            catch { m_MCDEvenBackgroundColor = Color.FromName("Silver"); }
            // This default is built from components rather than a name: fully opaque, with red,
            // green and blue each 210.
            try { m_MCDUnEvenBackgroundColor = Color.FromName(preferences_dr["MCDUnEvenBackgroundColor"].ToString()); }
            catch { m_MCDUnEvenBackgroundColor = Color.FromArgb(255, 210, 210, 210); }
            try { m_MCDColorString1 = Color.FromName(preferences_dr["MCDColorString1"].ToString()); }
            catch { m_MCDColorString1 = Color.FromName("Green"); }
            // Strings need no conversion, so only a missing column reaches the catch and leaves an
            // empty search string.
            try { m_MCDSearchString1 = preferences_dr["MCDSearchString1"].ToString(); }
            catch { m_MCDSearchString1 = ""; }
            try { m_RxWindowTextColor = Color.FromName(preferences_dr["RxWindowTextColor"].ToString()); }
            catch { m_RxWindowTextColor = Color.FromName("Black"); }
            try { m_TxWindowTextColor = Color.FromName(preferences_dr["TxWindowTextColor"].ToString()); }
            catch { m_TxWindowTextColor = Color.FromName("Black"); }
            try { m_MCDTextColor = Color.FromName(preferences_dr["MCDTextColor"].ToString()); }
            catch { m_MCDTextColor = Color.FromName("Black"); }
            try { m_TransmittedTextColor = Color.FromName(preferences_dr["TransmittedTextColor"].ToString()); }
            catch { m_TransmittedTextColor = Color.FromName("Black"); }

            // One Font converter serves all three fonts. It parses the invariant form that Save
            // writes with ConvertToInvariantString, a family name followed by a point size, so a
            // saved font reads back in any culture. A string it cannot parse throws and takes the
            // fallback.
            TypeConverter fontConverter = TypeDescriptor.GetConverter(typeof(Font));
            
            try { m_RxWindowTextFont = (Font)fontConverter.ConvertFromInvariantString(preferences_dr["RxWindowTextFont"].ToString()); }
            catch { m_RxWindowTextFont = (Font)fontConverter.ConvertFromInvariantString("Microsoft Sans Serif, 10pt"); }
            try { m_TxWindowTextFont = (Font)fontConverter.ConvertFromInvariantString(preferences_dr["TxWindowTextFont"].ToString()); }
            catch { m_TxWindowTextFont = (Font)fontConverter.ConvertFromInvariantString("Microsoft Sans Serif, 10pt"); }
            try { m_MCDTextFont = (Font)fontConverter.ConvertFromInvariantString(preferences_dr["MCDTextFont"].ToString()); }
            catch { m_MCDTextFont = (Font)fontConverter.ConvertFromInvariantString("Microsoft Sans Serif, 8pt"); }

            try { m_SlidersRigControlSelectedIndex = int.Parse(preferences_dr["SlidersRigControlSelectedIndex"].ToString()); }
            catch { m_SlidersRigControlSelectedIndex = 1; }
            // Convert.ToBoolean receives the raw cell. The text True or False in any letter case
            // converts; other text or a DBNull cell throws and takes the default.
            try { m_GrabCallsigns = Convert.ToBoolean(preferences_dr["GrabCallsigns"]); }
            catch { m_GrabCallsigns = false; }
            try { m_CallbookLookup = Convert.ToBoolean(preferences_dr["CallbookLookup"]); }
            catch { m_CallbookLookup = false; }
            // One of only two flags whose fallback is true; CheckForUpdates is the other.
            try { m_DisplayToneFrequency = Convert.ToBoolean(preferences_dr["DisplayToneFrequency"]); } //Do we display the tone frequency in the log
            catch { m_DisplayToneFrequency = true; }

            try { m_LogWindowLocation.X = int.Parse(preferences_dr["LogWindowLocationX"].ToString()); }
            catch { m_LogWindowLocation.X = 116; }
            try { m_LogWindowLocation.Y = int.Parse(preferences_dr["LogWindowLocationY"].ToString()); }
            catch { m_LogWindowLocation.Y = 125; }
            try { m_LogWindowSize.Height = int.Parse(preferences_dr["LogWindowSizeHeight"].ToString()); }
            catch { m_LogWindowSize.Height = 200; }
            try { m_LogWindowSize.Width = int.Parse(preferences_dr["LogWindowSizeWidth"].ToString()); }
            catch { m_LogWindowSize.Width = 800; }
            try { m_ShowLogWindowOnSearch = Convert.ToBoolean(preferences_dr["ShowLogWindowOnSearch"]); }
            catch { m_ShowLogWindowOnSearch = false; }
            try { m_OpenLogOnStartup = Convert.ToBoolean(preferences_dr["OpenLogOnStartup"]); }
            catch { m_OpenLogOnStartup = false; }
            try { m_LogBookColumns = preferences_dr["LogBookColumns"].ToString(); }
            catch {
                // The column list is kept as one string and never parsed here. The fallback holds
                // 21 comma-separated triples, each a running index from 0 to 20, an integer, and
                // True or False, ending with a trailing comma; index 11 alone carries False.
                m_LogBookColumns = "0,70,True,1,60,True,2,44,True,3,50,True,4,80,True,5,80,True,6,100,True,7,70,True," +
                "8,70,True,9,65,True,10,88,True,11,100,False,12,100,True,13,100,True,14,100,True,15,100,True,16,100,True," +
                "17,100,True,18,100,True,19,100,True,20,100,True,";
            }

            try { m_TxRxSplitterDistance = int.Parse(preferences_dr["TxRxSplitterDistance"].ToString()); }
            catch { m_TxRxSplitterDistance = 242; }
            try { m_WfSvSplitterDistance = int.Parse(preferences_dr["WfSvSplitterDistance"].ToString()); }
            catch { m_WfSvSplitterDistance = 70; }
            // Kept as raw text with no check, so any stored value passes through unchanged; only
            // an absent column gives B.
            try { m_ShowWaterfallSpectrum = preferences_dr["ShowWaterfallSpectrum"].ToString(); } 
            catch { m_ShowWaterfallSpectrum = "B"; }
            // Read and saved like the other splitter distances, but ConvertPreferences does not
            // copy it from an Old file.
            try { m_MCDSplitterDistance = int.Parse(preferences_dr["MCDSplitterDistance"].ToString()); }
            catch { m_MCDSplitterDistance = 70; }
            try { m_MainWindowMaximized = Convert.ToBoolean(preferences_dr["MainWindowMaximized"]); }
            catch { m_MainWindowMaximized = false; }
            try { m_MultiChannelDisplay = Convert.ToBoolean(preferences_dr["MultiChannelDisplay"]); }
            catch { m_MultiChannelDisplay = false; }
            try { m_PSKReporter = Convert.ToBoolean(preferences_dr["PSKReporter"]); }
            catch { m_PSKReporter = false; }
            try { m_CheckForUpdates = Convert.ToBoolean(preferences_dr["CheckForUpdates"]); }
            catch { m_CheckForUpdates = true; }

            try { m_OptionalLogFields = Convert.ToBoolean(preferences_dr["OptionalLogFields"]); }
            catch { m_OptionalLogFields = false; }
            // Added to the format later: an older file lacks them and takes TelteRix's defaults.
            try { m_AutoIncrementSerial = Convert.ToBoolean(preferences_dr["AutoIncrementSerial"]); }
            catch { m_AutoIncrementSerial = false; }
            // Held as a string, so leading zeros such as those in the 001 fallback survive a load
            // and save, which an integer field would drop.
            try { m_TXSerialNumber = preferences_dr["TXSerialNumber"].ToString(); }
            catch { m_TXSerialNumber = "001"; }
            // Last column read; Save's column list must name this one and every other column read
            // here.
            try { m_RXLock = Convert.ToBoolean(preferences_dr["RXLock"]); }
            catch { m_RXLock = false; }
        }

        #region Properties
        /// <summary>
        /// Every property below is a plain wrapper with no validation, and values reach the file
        /// only when Save runs. Point and Size are structs, so outside code replaces a whole
        /// location or size at once, as ConvertPreferences does.
        /// </summary>
        private Point m_WindowLocation;
        public Point WindowLocation
        { get { return m_WindowLocation; } set { m_WindowLocation = value; } }
        private Size m_WindowSize;
        public Size WindowSize
        { get { return m_WindowSize; } set { m_WindowSize = value; } }
        private Color m_RxWindowBackgroundColor;
        public Color RxWindowBackgroundColor
        { get { return m_RxWindowBackgroundColor; } set { m_RxWindowBackgroundColor = value; } }
        private Color m_TxWindowBackgroundColor;
        public Color TxWindowBackgroundColor
        { get { return m_TxWindowBackgroundColor; } set { m_TxWindowBackgroundColor = value; } }
        private Color m_MCDEvenBackgroundColor;
        public Color MCDEvenBackgroundColor
        { get { return m_MCDEvenBackgroundColor; } set { m_MCDEvenBackgroundColor = value; } }
        private Color m_MCDUnEvenBackgroundColor;
        public Color MCDUnEvenBackgroundColor
        { get { return m_MCDUnEvenBackgroundColor; } set { m_MCDUnEvenBackgroundColor = value; } }
        private Color m_MCDColorString1;
        public Color MCDColorString1
        { get { return m_MCDColorString1; } set { m_MCDColorString1 = value; } }
        private string m_MCDSearchString1;
        public string MCDSearchString1
        { get { return m_MCDSearchString1; } set { m_MCDSearchString1 = value; } }
        private Color m_RxWindowTextColor;
        public Color RxWindowTextColor
        { get { return m_RxWindowTextColor; } set { m_RxWindowTextColor = value; } }
        private Color m_TxWindowTextColor;
        public Color TxWindowTextColor
        { get { return m_TxWindowTextColor; } set { m_TxWindowTextColor = value; } }
        private Color m_MCDTextColor;
        public Color MCDTextColor
        { get { return m_MCDTextColor; } set { m_MCDTextColor = value; } }
        private Color m_TransmittedTextColor;
        public Color TransmittedTextColor
        { get { return m_TransmittedTextColor; } set { m_TransmittedTextColor = value; } }
        /// <summary>
        /// Font is a reference type, so assigning one instance's font to another shares the same
        /// object rather than duplicating it.
        /// </summary>
        private Font m_RxWindowTextFont;
        public Font RxWindowTextFont
        { get { return m_RxWindowTextFont; } set { m_RxWindowTextFont = value; } }
        private Font m_TxWindowTextFont;
        public Font TxWindowTextFont
        { get { return m_TxWindowTextFont; } set { m_TxWindowTextFont = value; } }
        private Font m_MCDTextFont;
        public Font MCDTextFont
        { get { return m_MCDTextFont; } set { m_MCDTextFont = value; } }
        
        private int m_SlidersRigControlSelectedIndex;
        public int SlidersRigControlSelectedIndex
        { get { return m_SlidersRigControlSelectedIndex; } set { m_SlidersRigControlSelectedIndex = value; } }
        private bool m_GrabCallsigns;
        public bool GrabCallsigns
        { get { return m_GrabCallsigns; } set { m_GrabCallsigns = value; } }
        private bool m_CallbookLookup;
        public bool CallbookLookup
        { get { return m_CallbookLookup; } set { m_CallbookLookup = value; } }
        private bool m_DisplayToneFrequency;
        public bool DisplayToneFrequency
        { get { return m_DisplayToneFrequency; } set { m_DisplayToneFrequency = value; } }

        private Point m_LogWindowLocation;
        public Point LogWindowLocation
        { get { return m_LogWindowLocation; } set { m_LogWindowLocation = value; } }
        private Size m_LogWindowSize;
        public Size LogWindowSize
        { get { return m_LogWindowSize; } set { m_LogWindowSize = value; } }
        private bool m_ShowLogWindowOnSearch;
        public bool ShowLogWindowOnSearch
        { get { return m_ShowLogWindowOnSearch; } set { m_ShowLogWindowOnSearch = value; } }
        private bool m_OpenLogOnStartup;
        public bool OpenLogOnStartup
        { get { return m_OpenLogOnStartup; } set { m_OpenLogOnStartup = value; } }
        /// <summary>
        /// Stored verbatim; whatever string is set here is written back unchanged by Save.
        /// </summary>
        private string m_LogBookColumns;
        public string LogBookColumns
        { get { return m_LogBookColumns; } set { m_LogBookColumns = value; } }

        private int m_TxRxSplitterDistance;
        public int TxRxSplitterDistance
        { get { return m_TxRxSplitterDistance; } set { m_TxRxSplitterDistance = value; } }
        private int m_WfSvSplitterDistance;
        public int WfSvSplitterDistance
        { get { return m_WfSvSplitterDistance; } set { m_WfSvSplitterDistance = value; } }
        private int m_MCDSplitterDistance;
        public int MCDSplitterDistance
        { get { return m_MCDSplitterDistance; } set { m_MCDSplitterDistance = value; } }
        /// <summary>
        /// A string rather than a bool, unlike the other show options; its fallback is a single
        /// letter.
        /// </summary>
        private string m_ShowWaterfallSpectrum;
        public string ShowWaterfallSpectrum
        { get { return m_ShowWaterfallSpectrum; } set { m_ShowWaterfallSpectrum = value; } }
        private bool m_MainWindowMaximized;
        public bool MainWindowMaximized
        { get { return m_MainWindowMaximized; } set { m_MainWindowMaximized = value; } }
        private bool m_MultiChannelDisplay;
        public bool MultiChannelDisplay
        { get { return m_MultiChannelDisplay; } set { m_MultiChannelDisplay = value; } }

        private bool m_PSKReporter;
        public bool PSKReporter
        { get { return m_PSKReporter; } set { m_PSKReporter = value; } }
        private bool m_CheckForUpdates;
        public bool CheckForUpdates
        { get { return m_CheckForUpdates; } set { m_CheckForUpdates = value; } }
        private bool m_OptionalLogFields;
        public bool OptionalLogFields
        { get { return m_OptionalLogFields; } set { m_OptionalLogFields = value; } }
        private bool m_AutoIncrementSerial;
        public bool AutoIncrementSerial
        { get { return m_AutoIncrementSerial; } set { m_AutoIncrementSerial = value; } }
        private string m_TXSerialNumber;
        public string TXSerialNumber
        { get { return m_TXSerialNumber; } set { m_TXSerialNumber = value; } }
        private bool m_RXLock;
        public bool RXLock
        { get { return m_RXLock; } set { m_RXLock = value; } }
#endregion Properties
        /// <summary>
        /// Writes every field into the first row and then replaces the whole file. A column that
        /// an older file lacks is added first, so the file is written in the current format.
        /// </summary>
        public void Save()
        {
            // These 40 names must match the columns assigned below one to one. Assigning a value
            // to a column the table lacks throws, so a new field needs its name here as well as an
            // assignment. A column added this way takes the default type, string, and stays empty
            // in the existing row until its assignment below fills it.
            foreach (string added in new[] { "WindowLocationX", "WindowLocationY", "WindowSizeWidth", "WindowSizeHeight",
                "RxWindowBackgroundColor", "TxWindowBackgroundColor", "MCDEvenBackgroundColor", "MCDUnEvenBackgroundColor",
                "MCDColorString1", "MCDSearchString1", "RxWindowTextColor", "TxWindowTextColor", "MCDTextColor",
                "TransmittedTextColor", "RxWindowTextFont", "TxWindowTextFont", "MCDTextFont", "SlidersRigControlSelectedIndex",
                "GrabCallsigns", "CallbookLookup", "DisplayToneFrequency", "LogWindowLocationX", "LogWindowLocationY",
                "LogWindowSizeWidth", "LogWindowSizeHeight", "ShowLogWindowOnSearch", "OpenLogOnStartup", "LogBookColumns",
                "TxRxSplitterDistance", "WfSvSplitterDistance", "ShowWaterfallSpectrum", "MCDSplitterDistance",
                "MainWindowMaximized", "MultiChannelDisplay", "PSKReporter", "CheckForUpdates", "OptionalLogFields",
                "AutoIncrementSerial", "TXSerialNumber", "RXLock" })
                if (!preferences_ds.Tables[0].Columns.Contains(added)) preferences_ds.Tables[0].Columns.Add(added);
            //Write to preferences DataSet.
            preferences_ds.Tables[0].Rows[0]["WindowLocationX"] = m_WindowLocation.X.ToString();
            // Integers are written as decimal text, which int.Parse in the constructor reads back.
            preferences_ds.Tables[0].Rows[0]["WindowLocationY"] = m_WindowLocation.Y.ToString();
            preferences_ds.Tables[0].Rows[0]["WindowSizeWidth"] = m_WindowSize.Width.ToString();
            preferences_ds.Tables[0].Rows[0]["WindowSizeHeight"] = m_WindowSize.Height.ToString();
            // Colors are stored by Name; for a named color such as White, this is the name that
            // FromName reads back.
            preferences_ds.Tables[0].Rows[0]["RxWindowBackgroundColor"] = m_RxWindowBackgroundColor.Name;
            preferences_ds.Tables[0].Rows[0]["TxWindowBackgroundColor"] = m_TxWindowBackgroundColor.Name;
            preferences_ds.Tables[0].Rows[0]["MCDEvenBackgroundColor"] = m_MCDEvenBackgroundColor.Name;
            preferences_ds.Tables[0].Rows[0]["MCDUnEvenBackgroundColor"] = m_MCDUnEvenBackgroundColor.Name;
            preferences_ds.Tables[0].Rows[0]["MCDColorString1"] = m_MCDColorString1.Name;
            preferences_ds.Tables[0].Rows[0]["MCDSearchString1"] = m_MCDSearchString1;
            preferences_ds.Tables[0].Rows[0]["RxWindowTextColor"] = m_RxWindowTextColor.Name;
            preferences_ds.Tables[0].Rows[0]["TxWindowTextColor"] = m_TxWindowTextColor.Name;
            preferences_ds.Tables[0].Rows[0]["MCDTextColor"] = m_MCDTextColor.Name;
            preferences_ds.Tables[0].Rows[0]["TransmittedTextColor"] = m_TransmittedTextColor.Name;   

            // Writes the invariant form that ConvertFromInvariantString parses in the constructor.
            TypeConverter fontConverter = TypeDescriptor.GetConverter(typeof(Font));
            preferences_ds.Tables[0].Rows[0]["RxWindowTextFont"] = fontConverter.ConvertToInvariantString(m_RxWindowTextFont);
            preferences_ds.Tables[0].Rows[0]["TxWindowTextFont"] = fontConverter.ConvertToInvariantString(m_TxWindowTextFont);
            preferences_ds.Tables[0].Rows[0]["MCDTextFont"] = fontConverter.ConvertToInvariantString(m_MCDTextFont);           

            preferences_ds.Tables[0].Rows[0]["SlidersRigControlSelectedIndex"] = m_SlidersRigControlSelectedIndex.ToString();
            // bool.ToString yields True or False, the form Convert.ToBoolean accepts on the next
            // load.
            preferences_ds.Tables[0].Rows[0]["GrabCallsigns"] = m_GrabCallsigns.ToString();
            preferences_ds.Tables[0].Rows[0]["CallbookLookup"] = m_CallbookLookup.ToString();
            preferences_ds.Tables[0].Rows[0]["DisplayToneFrequency"] = m_DisplayToneFrequency.ToString();

            preferences_ds.Tables[0].Rows[0]["LogWindowLocationX"] = m_LogWindowLocation.X.ToString();
            preferences_ds.Tables[0].Rows[0]["LogWindowLocationY"] = m_LogWindowLocation.Y.ToString();
            preferences_ds.Tables[0].Rows[0]["LogWindowSizeWidth"] = m_LogWindowSize.Width.ToString();
            preferences_ds.Tables[0].Rows[0]["LogWindowSizeHeight"] = m_LogWindowSize.Height.ToString();
            preferences_ds.Tables[0].Rows[0]["ShowLogWindowOnSearch"] = m_ShowLogWindowOnSearch.ToString();
            preferences_ds.Tables[0].Rows[0]["OpenLogOnStartup"] = m_OpenLogOnStartup.ToString();
            preferences_ds.Tables[0].Rows[0]["LogBookColumns"] = m_LogBookColumns;

            preferences_ds.Tables[0].Rows[0]["TxRxSplitterDistance"] = m_TxRxSplitterDistance.ToString();
            preferences_ds.Tables[0].Rows[0]["WfSvSplitterDistance"] = m_WfSvSplitterDistance.ToString();
            // ShowWaterfallSpectrum and TXSerialNumber are written exactly as held, with no
            // conversion.
            preferences_ds.Tables[0].Rows[0]["ShowWaterfallSpectrum"] = m_ShowWaterfallSpectrum;
            preferences_ds.Tables[0].Rows[0]["MCDSplitterDistance"] = m_MCDSplitterDistance.ToString();
            
            preferences_ds.Tables[0].Rows[0]["MainWindowMaximized"] = m_MainWindowMaximized.ToString();
            preferences_ds.Tables[0].Rows[0]["MultiChannelDisplay"] = m_MultiChannelDisplay.ToString();

            preferences_ds.Tables[0].Rows[0]["PSKReporter"] = m_PSKReporter.ToString();
            preferences_ds.Tables[0].Rows[0]["CheckForUpdates"] = m_CheckForUpdates.ToString();
            preferences_ds.Tables[0].Rows[0]["OptionalLogFields"] = m_OptionalLogFields.ToString();
            preferences_ds.Tables[0].Rows[0]["AutoIncrementSerial"] = m_AutoIncrementSerial.ToString();
            preferences_ds.Tables[0].Rows[0]["TXSerialNumber"] = m_TXSerialNumber;
            preferences_ds.Tables[0].Rows[0]["RXLock"] = m_RXLock.ToString();

            // AcceptChanges commits the edits in the DataSet. WriteXml then overwrites the file at
            // the constructor's path, and WriteSchema puts the table schema inline ahead of the
            // data, so the added columns are written along with their values.
            preferences_ds.AcceptChanges();

            //Write data set to disk.
            preferences_ds.WriteXml(preferences_XMLPath, XmlWriteMode.WriteSchema);
        }
    }
}
