/*
 * Rewrites the saved preferences of every profile folder under the folder that holds the current
 * user's profile, so that each Preferences.xml ends up with the full current set of columns. Main
 * derives the profiles root and a per-profile tail from the current user's local application data
 * path, then builds the same relative folder for each profile. For a profile that does not match
 * the callsign argument, it first copies the existing file into an Old subfolder.
 * ConvertPreferences then overlays values from any Old copy and saves. A failure in one profile
 * skips only that profile.
 */
using System;
using System.IO;
using System.Text.RegularExpressions;


namespace MigratePreferences
{
    class MigratePreferences
    {
        static void Main(string[] args)
        {
            // args[0] must be supplied; with no arguments this indexing throws before any profile
            // is examined.
            string MyCallsign=args[0]; //The callsign of the current user
            string CurrentUserPreferencesPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
            // For a path shaped like C:\Users\<name>\AppData\Local, splitPath[0] is C:\Users\ and
            // splitPath[1] is \AppData\Local; that tail is later appended under every profile
            // folder.
            string[] splitPath = Regex.Split(CurrentUserPreferencesPath, Environment.UserName);
            string CommonFilePath = splitPath[0];
            string CurrentUserPath = splitPath[1];

            DirectoryInfo profilesRoot = new DirectoryInfo(CommonFilePath);

            // Process all the user profile directories
            string preferences_XMLPath;
            foreach (DirectoryInfo profile in profilesRoot.GetDirectories())
            {
                // The profile name is placed between root and tail, so the preferences folder is
                // looked for at the same relative place in every profile, plus the application's
                // own subfolder.
                preferences_XMLPath = CommonFilePath + profile.Name + CurrentUserPath + "\\TelteRix";
                try
                {

                    // The match is by substring, so every folder whose name contains the callsign
                    // takes this branch. This branch makes no Old copy, so values carry over only
                    // if an Old\Preferences.xml is already there.
                    if (profile.Name.Contains(MyCallsign)) //This is the current user preferences
                    {
                        ConvertPreferences(preferences_XMLPath);
                        
                    }
                    else //Prepare other users preferences
                    {
                        if (Directory.Exists(preferences_XMLPath))
                        {
                            if (!Directory.Exists(preferences_XMLPath + "\\Old"))
                            {
                                Directory.CreateDirectory(preferences_XMLPath + "\\Old");
                            }
                            
                            if (File.Exists(preferences_XMLPath + "\\Preferences.xml"))
                            {
                                // Overwrite is true, so an earlier backup in Old is replaced by
                                // the file as it is now, and ConvertPreferences reads this copy.
                                File.Copy(preferences_XMLPath + "\\Preferences.xml", preferences_XMLPath + "\\Old\\Preferences.xml", true);
                            }
                            ConvertPreferences(preferences_XMLPath);
                        }
                    }
                }
                catch { }
            }
        }
        /// <summary>
        /// Loads userDir\Preferences.xml, which must exist or the constructor throws. If
        /// userDir\Old\Preferences.xml exists, its values replace the loaded ones, and Save then
        /// rewrites userDir\Preferences.xml.
        /// </summary>
        static void ConvertPreferences(string userDir)
        {
            //Setup the new preferences
            Preferences NewPreferences = new Preferences(userDir);

            //Is there an old preferences
            if (File.Exists(userDir + "\\Old\\Preferences.xml"))
            {
                Preferences OldPreferences = new Preferences(userDir + "\\Old");

                NewPreferences.WindowLocation = OldPreferences.WindowLocation;
                NewPreferences.WindowSize = OldPreferences.WindowSize;

                NewPreferences.RxWindowBackgroundColor = OldPreferences.RxWindowBackgroundColor;
                NewPreferences.TxWindowBackgroundColor = OldPreferences.TxWindowBackgroundColor;
                NewPreferences.MCDEvenBackgroundColor = OldPreferences.MCDEvenBackgroundColor;
                NewPreferences.MCDUnEvenBackgroundColor = OldPreferences.MCDUnEvenBackgroundColor;
                NewPreferences.MCDColorString1 = OldPreferences.MCDColorString1;
                NewPreferences.MCDSearchString1 = OldPreferences.MCDSearchString1;

                NewPreferences.RxWindowTextColor = OldPreferences.RxWindowTextColor;
                NewPreferences.TxWindowTextColor = OldPreferences.TxWindowTextColor;
                NewPreferences.MCDTextColor = OldPreferences.MCDTextColor;
                NewPreferences.TransmittedTextColor = OldPreferences.TransmittedTextColor;

                NewPreferences.RxWindowTextFont = OldPreferences.RxWindowTextFont;
                NewPreferences.TxWindowTextFont = OldPreferences.TxWindowTextFont;
                NewPreferences.MCDTextFont = OldPreferences.MCDTextFont;

                NewPreferences.SlidersRigControlSelectedIndex = OldPreferences.SlidersRigControlSelectedIndex;
                NewPreferences.CallbookLookup = OldPreferences.CallbookLookup;
                NewPreferences.GrabCallsigns = OldPreferences.GrabCallsigns;
                NewPreferences.DisplayToneFrequency = OldPreferences.DisplayToneFrequency;

                NewPreferences.LogWindowLocation = OldPreferences.LogWindowLocation;
                NewPreferences.LogWindowSize = OldPreferences.LogWindowSize;
                NewPreferences.ShowLogWindowOnSearch = OldPreferences.ShowLogWindowOnSearch;
                NewPreferences.OpenLogOnStartup = OldPreferences.OpenLogOnStartup;
                NewPreferences.LogBookColumns = OldPreferences.LogBookColumns;

                NewPreferences.TxRxSplitterDistance = OldPreferences.TxRxSplitterDistance;
                NewPreferences.WfSvSplitterDistance = OldPreferences.WfSvSplitterDistance;
                NewPreferences.ShowWaterfallSpectrum = OldPreferences.ShowWaterfallSpectrum;

                NewPreferences.MainWindowMaximized = OldPreferences.MainWindowMaximized;
                NewPreferences.MultiChannelDisplay = OldPreferences.MultiChannelDisplay;

                NewPreferences.PSKReporter = OldPreferences.PSKReporter;
                NewPreferences.CheckForUpdates = OldPreferences.CheckForUpdates;
                NewPreferences.OptionalLogFields = OldPreferences.OptionalLogFields;
                NewPreferences.AutoIncrementSerial = OldPreferences.AutoIncrementSerial;
                NewPreferences.TXSerialNumber = OldPreferences.TXSerialNumber;
                NewPreferences.RXLock = OldPreferences.RXLock;
            }
            // Save runs whether or not an Old copy existed. MCDSplitterDistance is not copied
            // above, so it keeps the value read from userDir or its default.
            NewPreferences.Save();
        }
    }
}
