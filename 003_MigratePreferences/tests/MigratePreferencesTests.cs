/*
 * Tests for MigratePreferences.exe that build preference files under a per-instance temp root, run
 * the tool under mono with its data folder redirected there, and read the results back. WritePrefs
 * makes each file from a fixed column list plus per-test overrides; RunTool must finish with exit
 * code 0 before ReadPrefs inspects the first row of the output.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Xunit;

namespace MigratePreferences.Tests
{
    /// <summary>
    /// Runs MigratePreferences.exe as the README says on a made-up profile tree: LocalApplicationData
    /// is pointed (through XDG_DATA_HOME) at Root/&lt;user&gt;/.local/share, so Root holds the profiles.
    /// </summary>
    public class MigratePreferencesTests
    {
        /// <summary>
        /// A fresh GUID per test class instance gives each test its own tree, so files from one
        /// test never reach another.
        /// </summary>
        readonly string Root = Path.Combine(Path.GetTempPath(), "mp" + Guid.NewGuid().ToString("N"));

        static readonly string[] Columns = {
            "WindowLocationX", "WindowLocationY", "WindowSizeWidth", "WindowSizeHeight", "RxWindowBackgroundColor",
            "TxWindowBackgroundColor", "MCDEvenBackgroundColor", "MCDUnEvenBackgroundColor", "MCDColorString1",
            "MCDSearchString1", "RxWindowTextColor", "TxWindowTextColor", "MCDTextColor", "TransmittedTextColor",
            "RxWindowTextFont", "TxWindowTextFont", "MCDTextFont", "SlidersRigControlSelectedIndex", "GrabCallsigns",
            "CallbookLookup", "DisplayToneFrequency", "LogWindowLocationX", "LogWindowLocationY", "LogWindowSizeWidth",
            "LogWindowSizeHeight", "ShowLogWindowOnSearch", "OpenLogOnStartup", "LogBookColumns", "TxRxSplitterDistance",
            "WfSvSplitterDistance", "ShowWaterfallSpectrum", "MCDSplitterDistance", "MainWindowMaximized",
            "MultiChannelDisplay", "PSKReporter", "CheckForUpdates", "OptionalLogFields" };

        string PrefsDir(string profile) => Path.Combine(Root, profile, ".local", "share", "TelteRix");

        /// <summary>Writes a Preferences.xml in the program's layout; extra holds name=value pairs.</summary>
        void WritePrefs(string folder, params string[] extra)
        {
            Directory.CreateDirectory(folder);
            var table = new DataTable("preferences");
            // Each extra pair is split at '=' into name and value; a name given twice makes
            // ToDictionary throw.
            var values = extra.Select(e => e.Split('=')).ToDictionary(p => p[0], p => p[1]);
            // Distinct keeps the Columns order and appends only extra names not already listed,
            // such as AutoIncrementSerial.
            foreach (string name in Columns.Concat(values.Keys).Distinct()) table.Columns.Add(name);
            DataRow row = table.NewRow();
            // Unset columns get a default chosen by name: "RxWindowTextFont" becomes "Arial,
            // 10pt", "MCDTextColor" becomes "White", "GrabCallsigns" becomes "1".
            foreach (DataColumn column in table.Columns)
                row[column] = values.ContainsKey(column.ColumnName) ? values[column.ColumnName]
                    : column.ColumnName.Contains("Font") ? "Arial, 10pt" : column.ColumnName.Contains("Color") ? "White" : "1";
            table.Rows.Add(row);
            var ds = new DataSet("NewDataSet");
            ds.Tables.Add(table);
            // The schema is written inline so ReadXml later rebuilds the same columns even where a
            // value is empty.
            ds.WriteXml(Path.Combine(folder, "Preferences.xml"), XmlWriteMode.WriteSchema);
        }

        DataRow ReadPrefs(string folder)
        {
            var ds = new DataSet();
            ds.ReadXml(Path.Combine(folder, "Preferences.xml"));
            // Only the first row of the first table is checked, since WritePrefs writes one table
            // with one row.
            return ds.Tables[0].Rows[0];
        }

        void RunTool(string callsign)
        {
            // The exe path is quoted so a BaseDirectory with spaces stays one argument; the
            // callsign follows unquoted.
            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MigratePreferences.exe") + "\" " + callsign);
            // EnvironmentVariables only reach the child process when the shell is not used.
            start.UseShellExecute = false;
            start.EnvironmentVariables["XDG_DATA_HOME"] = Path.Combine(Root, Environment.UserName, ".local", "share");
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            using (Process tool = Process.Start(start))
            {
                tool.WaitForExit();
                // A nonzero exit fails the test here, before any file is read.
                Assert.Equal(0, tool.ExitCode);
            }
        }

        [Fact]
        public void CurrentUsersOldSettingsAreCarriedIntoTheNewFile()
        {
            WritePrefs(PrefsDir("K1ABC"), "WindowLocationX=78", "AutoIncrementSerial=False", "TXSerialNumber=001", "RXLock=False");
            WritePrefs(Path.Combine(PrefsDir("K1ABC"), "Old"), "WindowLocationX=300", "RxWindowBackgroundColor=Yellow",
                "PSKReporter=True", "MCDSplitterDistance=99", "AutoIncrementSerial=True", "TXSerialNumber=042", "RXLock=True");
            RunTool("K1ABC");
            DataRow migrated = ReadPrefs(PrefsDir("K1ABC"));
            // Old's 300 replaces the current 78, while MCDSplitterDistance below keeps the current
            // "1" despite Old's 99.
            Assert.Equal("300", migrated["WindowLocationX"]);
            Assert.Equal("Yellow", migrated["RxWindowBackgroundColor"]);
            Assert.Equal("True", migrated["PSKReporter"]);
            Assert.Equal("1", migrated["MCDSplitterDistance"]);
            Assert.Equal("True", migrated["AutoIncrementSerial"]);
            Assert.Equal("042", migrated["TXSerialNumber"]);
            Assert.Equal("True", migrated["RXLock"]);
        }

        [Fact]
        public void OtherProfilesAreBackedUpAndGetTheProgramsDefaultsForNewFields()
        {
            WritePrefs(PrefsDir("alice"), "WindowLocationX=250");
            // An older file that lacks OptionalLogFields as well.
            var older = new DataSet();
            older.ReadXml(Path.Combine(PrefsDir("alice"), "Preferences.xml"));
            // Removing the column and rewriting with schema gives a file that truly lacks
            // OptionalLogFields.
            older.Tables[0].Columns.Remove("OptionalLogFields");
            older.WriteXml(Path.Combine(PrefsDir("alice"), "Preferences.xml"), XmlWriteMode.WriteSchema);
            RunTool("K1ABC");
            DataRow migrated = ReadPrefs(PrefsDir("alice"));
            Assert.Equal("250", migrated["WindowLocationX"]);
            // These four fields are absent from alice's old file or written only as defaults, so
            // the expected values come from the tool.
            Assert.Equal("False", migrated["OptionalLogFields"]);
            Assert.Equal("False", migrated["AutoIncrementSerial"]);
            Assert.Equal("001", migrated["TXSerialNumber"]);
            Assert.Equal("False", migrated["RXLock"]);
            // The original file is expected to survive as a backup in the Old subfolder with its
            // 250.
            Assert.Equal("250", ReadPrefs(Path.Combine(PrefsDir("alice"), "Old"))["WindowLocationX"]);
        }
    }
}
