/*
 * Acts as the event-handler half of a launcher window. It reads install folders from machine-wide
 * registry keys, restores per-user settings from a writable current-user key, and turns clicks
 * into external processes. Simple buttons start either a fixed executable from the tools or game
 * folder, or one whose path the user picked and saved. The task tabs work differently: the user
 * browses for a source file, the tab remembers its folder and enables the matching action button,
 * and that button assembles a cmd.exe line chaining compiler steps with &&. Form1_Load must run
 * before any handler that saves a setting, because they all write through InfoKey.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Diagnostics;

namespace Halo_2_Map_Editor_Launcher
{
    public partial class Form1 : Form
    {
        //Variables
        private RegistryKey toolsLocationKey;
        /// <summary>
        /// Machine-wide key for the game install; it is only read, in Form1_Load.
        /// </summary>
        private RegistryKey gameLocationKey;
        /// <summary>
        /// Writable per-user settings key, opened or created in Form1_Load. Every handler that
        /// saves a choice writes through it, so it is null until the form has loaded.
        /// </summary>
        private RegistryKey InfoKey;
        /// <summary>
        /// Tools folder as the registry gives it, or null when the key or value is missing; file
        /// names are appended to it by plain string concatenation.
        /// </summary>
        private string toolsLocation;
        private string gameLocation;
        private string myDocumentsFolder;
        private string customMapsFolder;
        private string defaultMapsFolder;
        /// <summary>
        /// Last folder the user picked a file from on each tab. It becomes that dialog's starting
        /// folder and is saved under a value of the same name.
        /// </summary>
        private string BrowseAss;
        private string BrowseText;
        private string BrowseBitmap;
        private string BrowsePackage;
        /// <summary>
        /// Saved packaging options; the two copy flags are kept mutually exclusive by the checkbox
        /// handlers.
        /// </summary>
        private bool CopyMapToCustom;
        private bool CopyMapToDefault;
        private bool RenameMap;
        private string RenameMapTo;
        /// <summary>
        /// Full executable paths the user located through a dialog; empty until the first
        /// successful pick.
        /// </summary>
        private string Gravemind;
        private string Entity;
        private string Alteration;
        private string MAX;

        public Form1()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Maps the slider position, 0 to 8 as set on the control, to the label under it. Only user
        /// scrolling raises this event, so the label keeps its designer text until the first move.
        /// levelcompile_Click turns the same positions into tool arguments.
        /// </summary>
        private void lightquality_Scroll(object sender, EventArgs e)
        {
            if (lightquality.Value == 0)
            {
                quality.Text = "Checkerboard";
            }
            else if (lightquality.Value == 1)
            {
                quality.Text = "Direct Only";
            }
            else if (lightquality.Value == 2)
            {
                quality.Text = "Draft Low";
            }
            else if (lightquality.Value == 3)
            {
                quality.Text = "Draft Medium";
            }
            else if (lightquality.Value == 4)
            {
                quality.Text = "Draft High";
            }
            else if (lightquality.Value == 5)
            {
                quality.Text = "Low";
            }
            else if (lightquality.Value == 6)
            {
                quality.Text = "Medium";
            }
            else if (lightquality.Value == 7)
            {
                quality.Text = "High";
            }
            else if (lightquality.Value == 8)
            {
                quality.Text = "Super";
            }
        }

        /// <summary>
        /// Compile-only needs no lighting settings, so the quality box is disabled. This handler
        /// runs on every state change of the button, checked or unchecked.
        /// </summary>
        private void compile_CheckedChanged(object sender, EventArgs e)
        {
            LightQualityBox.Enabled = false;
        }

        private void light_CheckedChanged(object sender, EventArgs e)
        {
            // Each of the three modes that include a lighting pass enables the quality box.
            LightQualityBox.Enabled = true;
        }

        private void compilelight_CheckedChanged(object sender, EventArgs e)
        {
            LightQualityBox.Enabled = true;
        }

        private void compilelightcompile_CheckedChanged(object sender, EventArgs e)
        {
            LightQualityBox.Enabled = true;
        }

        private void scenariotocustom_CheckedChanged(object sender, EventArgs e)
        {
            // Unchecking the other box fires that box's own handler, which writes both values once
            // more. That nested call does not recurse, because its own box is now unchecked.
            if (scenariotocustom.Checked == true)
            {
                scenariotodefault.Checked = false;
            }
            // Both flags are saved on every change. SetValue with a bool stores its text, True or
            // False, as a string value, which is how Form1_Load reads it back.
            InfoKey.SetValue("CopyMapToCustom", scenariotocustom.Checked);
            InfoKey.SetValue("CopyMapToDefault", scenariotodefault.Checked);
        }

        /// <summary>
        /// Mirror of the custom handler: checking this box clears the custom one, so at most one
        /// copy target is chosen.
        /// </summary>
        private void scenariotodefault_CheckedChanged(object sender, EventArgs e)
        {
            if (scenariotodefault.Checked == true)
            {
                scenariotocustom.Checked = false;
            }
            InfoKey.SetValue("CopyMapToCustom", scenariotocustom.Checked);
            InfoKey.SetValue("CopyMapToDefault", scenariotodefault.Checked);
        }

        /// <summary>
        /// Checks for the executable first, so a missing install produces a message box instead of
        /// an exception from Process.Start.
        /// </summary>
        private void sapien_Click(object sender, EventArgs e) //Opens H2Sapien
        {
            if (!File.Exists(toolsLocation + "H2Sapien.exe"))
            {
                MessageBox.Show("H2Sapien was not found in " + toolsLocation + ".", "Error");
            }
            else
            {
                Process RunSapien = new Process();
                RunSapien.StartInfo.FileName = toolsLocation + "H2Sapien.exe";
                RunSapien.Start();
            }
        }

        private void guerilla_Click(object sender, EventArgs e) //Opens H2Guerilla
        {
            if (!File.Exists(toolsLocation + "H2Guerilla.exe"))
            {
                MessageBox.Show("H2Guerilla was not found in " + toolsLocation + ".", "Error");
            }
            else
            {
                Process RunGuerilla = new Process();
                RunGuerilla.StartInfo.FileName = toolsLocation + "H2Guerilla.exe";
                RunGuerilla.Start();
            }
        }

        /// <summary>
        /// Opens a topic in the compiled help file kept in the tools folder; the other three links
        /// differ only in the topic page.
        /// </summary>
        private void linkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) //Help Files
        {
            Help.ShowHelp(this, toolsLocation + "Halo 2 Map Editor.chm", HelpNavigator.Topic, @"/ImportStructure.html");
        }

        private void linkLabel2_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) //Help Files
        {
            Help.ShowHelp(this, toolsLocation + "Halo 2 Map Editor.chm", HelpNavigator.Topic, @"/CreatingUnicodeStrings.html");
        }

        private void linkLabel3_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) //Help Files
        {
            Help.ShowHelp(this, toolsLocation + "Halo 2 Map Editor.chm", HelpNavigator.Topic, @"/ImportBitmaps.html");
        }

        private void linkLabel4_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) //Help Files
        {
            Help.ShowHelp(this, toolsLocation + "Halo 2 Map Editor.chm", HelpNavigator.Topic, @"/BuildingCacheFiles.html");
        }

        /// <summary>
        /// The game folder comes from a different registry key than the tools, and the file name is
        /// appended after an explicit backslash.
        /// </summary>
        private void halo_Click(object sender, EventArgs e) //Opens Halo 2 Vista
        {
            if (!File.Exists(gameLocation + "\\halo2.exe"))
            {
                MessageBox.Show("Halo2 was not found in " + gameLocation + ".", "Error");
            }
            else
            {
                Process RunHalo = new Process();
                RunHalo.StartInfo.FileName = gameLocation + "\\halo2.exe";
                RunHalo.Start();
            }
        }

        /// <summary>
        /// Runs once when the form opens. It resolves folders first, then opens or creates the
        /// settings key, seeds defaults on first run, and finally copies saved values into fields
        /// and controls.
        /// </summary>
        private void Form1_Load(object sender, EventArgs e) //When the launcher starts
        {
            toolsLocationKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Halo 2"); //Registry key for tools installation
            gameLocationKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\Microsoft Games\\Halo 2\\1.0"); //Registry key for game installation
            // Either the key or the value may be absent; in that case the location field stays
            // null.
            if (toolsLocationKey != null && toolsLocationKey.GetValue("tools_directory") != null)
            {
                toolsLocation = (string)toolsLocationKey.GetValue("tools_directory"); //Tools folder as the registry states it
            }
            if (gameLocationKey != null && gameLocationKey.GetValue("GameInstallDir") != null)
            {
                gameLocation = (string)gameLocationKey.GetValue("GameInstallDir"); //Game folder as the registry states it
            }

            myDocumentsFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal); //objectively shows my documents folder wherever your computer has it
            if (myDocumentsFolder != null)
            {
                // Depends only on the documents folder; packaging uses it as one of the copy
                // targets.
                customMapsFolder = myDocumentsFolder + "\\My Games\\Halo 2\\Maps"; //static location for custom maps that is considered default
            }
            if (gameLocation != null)
            {
                // Path.Combine adds the separator only when GameInstallDir lacks a trailing one, so
                // "C:\Games\Halo 2" and "C:\Games\Halo 2\" both give "C:\Games\Halo 2\Maps".
                defaultMapsFolder = Path.Combine(gameLocation, "Maps"); //all retail halo 2 pc maps live here
            }

            // The second argument requests write access, which the SetValue calls in the handlers
            // need.
            InfoKey = Registry.CurrentUser.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft Games\Halo 2\OBROTIA\Halo 2 Map Editor Launcher", true); //opens up a registry folder to save your settings (all saved in HKCU)
            if (InfoKey == null)
            {
                Registry.CurrentUser.CreateSubKey(@"SOFTWARE\Microsoft\Microsoft Games\Halo 2\OBROTIA\Halo 2 Map Editor Launcher"); //Creates settings folder if not already there
                InfoKey = Registry.CurrentUser.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft Games\Halo 2\OBROTIA\Halo 2 Map Editor Launcher", true); //Now we have to open it up before we can set all the default settings
                // First-run defaults. Browse folders start at the tools folder, or an empty string
                // when it was not found, because SetValue rejects null. Checkbox and text values
                // come from the controls' designer state.
                InfoKey.SetValue("BrowseAss", toolsLocation ?? "");
                InfoKey.SetValue("BrowseText", toolsLocation ?? "");
                InfoKey.SetValue("BrowseBitmap", toolsLocation ?? "");
                InfoKey.SetValue("BrowsePackage", toolsLocation ?? "");
                InfoKey.SetValue("CopyMapToCustom", scenariotocustom.Checked);
                InfoKey.SetValue("CopyMapToDefault", scenariotodefault.Checked);
                InfoKey.SetValue("RenameMap", renamemap.Checked);
                InfoKey.SetValue("RenameMapTo", renamemaptxt.Text);
                InfoKey.SetValue("Gravemind", Gravemind ?? "");
                InfoKey.SetValue("Entity", Entity ?? "");
                InfoKey.SetValue("Alteration", Alteration ?? "");
                InfoKey.SetValue("MAX", MAX ?? "");
            }

            BrowseAss = (string)InfoKey.GetValue("BrowseAss"); //all of the saved variables that are stored
            BrowseText = (string)InfoKey.GetValue("BrowseText");
            BrowseBitmap = (string)InfoKey.GetValue("BrowseBitmap");
            BrowsePackage = (string)InfoKey.GetValue("BrowsePackage");
            // Any stored value other than the exact text False counts as true. That includes a
            // missing value, which casts to null.
            if ((string)InfoKey.GetValue("CopyMapToCustom") == "False")
            {
                CopyMapToCustom = false;
            }
            else
            {
                CopyMapToCustom = true;
            }
            if ((string)InfoKey.GetValue("CopyMapToDefault") == "False")
            {
                CopyMapToDefault = false;
            }
            else
            {
                CopyMapToDefault = true;
            }
            if ((string)InfoKey.GetValue("RenameMap") == "False")
            {
                RenameMap = false;
            }
            else
            {
                RenameMap = true;
            }
            // Assigning these controls raises renamemaptxt_TextChanged and the checkbox handlers,
            // which write straight back to InfoKey. This is why InfoKey has to be open by this
            // point.
            RenameMapTo = (string)InfoKey.GetValue("RenameMapTo");
            renamemaptxt.Text = RenameMapTo;
            renamemap.Checked = RenameMap;
            // If both copy flags were stored as true, checking custom first and then default
            // leaves the default box selected. Checking default clears custom through its handler,
            // and both handlers resave the result.
            scenariotocustom.Checked = CopyMapToCustom;
            scenariotodefault.Checked = CopyMapToDefault;
            Gravemind = (string)InfoKey.GetValue("Gravemind");
            Entity = (string)InfoKey.GetValue("Entity");
            Alteration = (string)InfoKey.GetValue("Alteration");
            MAX = (string)InfoKey.GetValue("MAX");
        }

        private void renamemap_CheckedChanged(object sender, EventArgs e)
        {       
            // Saves the current text as well, so a name typed earlier is stored alongside the
            // flag.
            InfoKey.SetValue("RenameMap", renamemap.Checked);
            InfoKey.SetValue("RenameMapTo", renamemaptxt.Text);
        }

        private void renamemaptxt_TextChanged(object sender, EventArgs e)
        {                 
            InfoKey.SetValue("RenameMapTo", renamemaptxt.Text);
        }

        /// <summary>
        /// Accepts the pick only if the lowercased path contains .ass anywhere. On success it shows
        /// the path, enables the compile button and remembers the folder for next time. Cancelling
        /// leaves the previous selection untouched.
        /// </summary>
        private void levelbrowse_Click(object sender, EventArgs e) //opens browsing screen to select .ass
        {
            OpenFileDialog read_file = new OpenFileDialog();
            read_file.Title = "Browse for .ass File";
            read_file.InitialDirectory = BrowseAss;
            read_file.Filter = ".ASS files (*.ass)|*.ass";
            read_file.FilterIndex = 2;
            read_file.RestoreDirectory = true;
            if (read_file.ShowDialog() == DialogResult.OK)
            {
                string extfile = read_file.FileName.ToLowerInvariant();
                if (extfile.Contains(".ass")) //Ensures the correct file is selected
                {
                    asstxt.Text = read_file.FileName;
                    levelcompile.Enabled = true;
                    BrowseAss = Path.GetDirectoryName(read_file.FileName);
                    InfoKey.SetValue("BrowseAss", BrowseAss);
                }
            }
        }

        private void textbrowse_Click(object sender, EventArgs e) //opens browsing screen to select a .txt unicode file
        {
            OpenFileDialog read_file = new OpenFileDialog();
            read_file.Title = "Browse for unicode .txt files";
            read_file.InitialDirectory = BrowseText;
            read_file.Filter = "unicode .txt files (*.txt)|*.txt";
            read_file.FilterIndex = 2;
            read_file.RestoreDirectory = true;
            if (read_file.ShowDialog() == DialogResult.OK)
            {
                // Reads up to four bytes and accepts the file only if it starts with FF FE, the
                // UTF-16 little-endian byte order mark. A file shorter than two bytes leaves the
                // zero-filled buffer in place and is rejected.
                FileStream fileStream = new FileStream(read_file.FileName, FileMode.Open, FileAccess.Read, FileShare.Read);
                if (fileStream.CanSeek) //Validates that the file is unicode and not some shmuck pretending to be one
                {
                    byte[] buffer = new byte[4];
                    fileStream.Read(buffer, 0, 4);
                    if (buffer[0] == 0xFF && buffer[1] == 0xFE) //first two bytes of a .txt file if it is unicode
                    {
                        textdoctxt.Text = read_file.FileName;
                        textfilecompile.Enabled = true;
                        BrowseText = Path.GetDirectoryName(read_file.FileName);
                        InfoKey.SetValue("BrowseText", BrowseText);
                    }
                    else //they didnt select unicode
                    {
                        // A rejected file also disables the compile button. An earlier accepted
                        // file therefore cannot be compiled until a valid one is picked again.
                        textdoctxt.Text = "File Is Not Unicode";
                        textfilecompile.Enabled = false;
                    }
                }
                // Closed on both branches; only the leading bytes were needed.
                fileStream.Close();
            }
        }

        /// <summary>
        /// No extension check is made here. The image filter is preselected, but the all-files
        /// entry lets any file through.
        /// </summary>
        private void bitmapbrowse_Click(object sender, EventArgs e) //opens browsing screen to select .tif .tga .jpg or .bmp
        {
            OpenFileDialog read_file = new OpenFileDialog();
            read_file.Title = "Browse for supported image files";
            read_file.InitialDirectory = BrowseBitmap;
            read_file.Filter = "All files (*.*)|*.*|Supported image files (*.tif, *.tga, *.jpg, *.bmp)|*.tif;*.tga;*.jpg;*.bmp";
            read_file.FilterIndex = 2;
            read_file.RestoreDirectory = true;
            if (read_file.ShowDialog() == DialogResult.OK)
            {
                bitmaptxt.Text = read_file.FileName;
                bitmapcompile.Enabled = true;
                BrowseBitmap = Path.GetDirectoryName(read_file.FileName);
                InfoKey.SetValue("BrowseBitmap", BrowseBitmap);
            }
        }

        private void scenariobrowse_Click(object sender, EventArgs e) //Opens browsing window to select .scenario
        {
            OpenFileDialog read_file = new OpenFileDialog();
            read_file.Title = "Browse for scenario files";
            read_file.InitialDirectory = BrowsePackage;
            read_file.Filter = "Halo Scenario (*.scenario)|*.scenario";
            read_file.FilterIndex = 2;
            read_file.RestoreDirectory = true;
            if (read_file.ShowDialog() == DialogResult.OK) //checks if right extention is selected
            {
                string extfile = read_file.FileName.ToLowerInvariant();
                // A file name typed into the dialog is not bound by the filter, so the path is
                // checked for the extension again.
                if (extfile.Contains(".scenario"))
                {
                    scenariotxt.Text = read_file.FileName;
                    scenariocompile.Enabled = true;
                    BrowsePackage = Path.GetDirectoryName(read_file.FileName);
                    InfoKey.SetValue("BrowsePackage", BrowsePackage);
                }
            }
        }

        /// <summary>
        /// Same pattern as the other fixed-name launchers, using a differently named executable in
        /// the tools folder.
        /// </summary>
        private void guerillaunlocked_Click(object sender, EventArgs e) //Opens H2Guerilla Unlocked
        {
            if (!File.Exists(toolsLocation + "h2guerillaDONE.exe"))
            {
                MessageBox.Show("H2Gurilla Unlocked was not found in " + toolsLocation + ".", "Error");
            }
            else
            {
                Process RunGuerillaUnlocked = new Process();
                RunGuerillaUnlocked.StartInfo.FileName = toolsLocation + "h2guerillaDONE.exe";
                RunGuerillaUnlocked.Start();
            }
        }

        private void obrotia_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            Process.Start("http://www.lanbetix.example/OBROTIA/");
        }

        private void mm_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            Process.Start("http://www.lanbetix.example/");
        }

        /// <summary>
        /// Only the folder of the chosen file reaches the tool, so the tool works on that directory
        /// rather than on one file.
        /// </summary>
        private void textfilecompile_Click(object sender, EventArgs e) //Runs h2tool to compile the .txt file
        {
            if (File.Exists(textdoctxt.Text)) //Just in case somebody deletes the file a split second after selecting it, there will be no crash
            {
                string filePath = Path.GetDirectoryName(textdoctxt.Text);
                // cmd /C strips the outermost pair of quotes when its line starts with a quote.
                // The whole command is wrapped in one extra pair so the inner quotes around paths
                // with spaces survive. The pause after && runs only if the tool exits
                // successfully.
                Process.Start("cmd.exe", "/C \"\"" + toolsLocation + "\\h2tool.exe\" new-strings \"" + filePath + "\"&&pause\"");
            }
        }

        private void bitmapcompile_Click(object sender, EventArgs e) //Runs h2tool to compile selected images
        {
            if (File.Exists(bitmaptxt.Text)) //Just in case somebody deletes the file a split second after selecting it, there will be no crash
            {
                // As with text, the image's folder rather than the file itself is passed to the
                // tool.
                string filePath = Path.GetDirectoryName(bitmaptxt.Text);
                Process.Start("cmd.exe", "/C \"\"" + toolsLocation + "\\h2tool.exe\" bitmaps \"" + filePath + "\"&&pause\"");
            }
        }

        private void scenariocompile_Click(object sender, EventArgs e) //Runs h2tool to package up a level by selected .scenario file, and can do a lot of fun stuff with it
        {
            if (File.Exists(scenariotxt.Text)) //Just in case somebody deletes the file a split second after selecting it, there will be no crash
            {
                // For example, C:\t\tags\mp\foo\foo.scenario becomes C:\t\tags\mp\foo\foo. Replace
                // removes every occurrence of the extension text, not only the trailing one.
                string fileFolder = scenariotxt.Text.Replace(".scenario", ""); //strips .scenario from folder path & name
                string copyCommand = "";
                string renameCommand = "";
                string scenarioPath = scenariotxt.Text.ToLowerInvariant();
                // Keeps the original casing, unlike scenarioPath; for foo.scenario it gives
                // foo.map.
                string scenarioName = Path.GetFileName(scenariotxt.Text).Replace(".scenario", ".map");
                // The built map is looked for in a maps folder beside the last tags folder in the
                // path. For c:\t\tags\mp\foo\foo.scenario, LastIndexOf finds tags\ at 5,
                // Substring(0, 10) gives c:\t\tags\, and Replace yields c:\t\maps\.
                int substringPlace = scenarioPath.LastIndexOf(@"tags\");
                scenarioPath = scenarioPath.Substring(0, (substringPlace + 5)).Replace(@"tags\", @"maps\");
                if (renamemap.Checked) //Sets renaming string
                {
                    // Writing the stripped name back to the text box fires
                    // renamemaptxt_TextChanged, so the saved name loses its .map too.
                    renamemaptxt.Text = renamemaptxt.Text.Replace(".map", ""); //Strips .map to just copy name
                    // "mymap" gives "mymap.map". Any backslash the user typed is dropped. An empty
                    // name gives ".map".
                    renameCommand = "&&rename \"" + scenarioPath + scenarioName + "\" \"" + (renamemaptxt.Text + ".map").Replace(@"\", "") + "\""; //renames copy name
                    scenarioName = (renamemaptxt.Text + ".map").Replace(@"\", ""); //renames string to copy name
                }
                // The checkbox handlers keep these two exclusive; if both were set, custom wins
                // because of the else.
                if (scenariotocustom.Checked)
                {
                    copyCommand = "&&copy \"" + scenarioPath + scenarioName + "\" \"" + customMapsFolder + "\""; //Copy command string
                }
                else if (scenariotodefault.Checked)
                {
                    copyCommand = "&&copy \"" + scenarioPath + scenarioName + "\" \"" + defaultMapsFolder + "\""; //Copy command string
                }
                // Steps are chained with &&, so rename and copy run only after a successful build.
                // The copy uses the renamed file name set above. Process.Start returns at once,
                // and the console window stays open at the pause.
                Process.Start("cmd.exe", "/C \"\"" + toolsLocation + "\\h2tool.exe\" build-cache-file \"" + fileFolder + "\"" + renameCommand + copyCommand + "&&pause\""); //Compiles level and copies to your preference
            }
        }

        /// <summary>
        /// Builds one cmd.exe line from the chosen mode and quality. For compile-and-light on
        /// C:\t\data\mp\foo\structure\foo.ass at slider 5, the line runs structure-new-from-ass on
        /// the .ass with yes. It then runs, after &amp;&amp;, lightmaps on C:\t\tags\mp\foo\foo
        /// with foo and low, followed by &amp;&amp;pause.
        /// </summary>
        private void levelcompile_Click(object sender, EventArgs e) //Totally overly-complex ass to map code
        {
            //Sets variables
            bool compileOpt = false;
            bool lightOpt = false;
            bool compileTwo = false;
            // Fallback argument; every slider position from 0 to 8 overwrites it below.
            string quality = "draft_low";
            // Starts null, and C# string concatenation treats null as empty, so a light-only line
            // begins directly with the lightmaps call.
            string batchCommand = null;
            if (File.Exists(asstxt.Text)) //Just in case somebody deletes the file a split second after selecting it, there will be no crash
            {
                string scenarioTagsName = Path.GetFileNameWithoutExtension(asstxt.Text);
                // Radio buttons sharing one panel are mutually exclusive, so a single one of these
                // blocks decides the flags.
                if (compilelight.Checked) //Sets command options based on radio button selection
                {
                    compileOpt = true;
                    lightOpt = true;
                }
                if (compile.Checked)
                {
                    compileOpt = true;
                }
                if (light.Checked)
                {
                    lightOpt = true;
                }
                if (compilelightcompile.Checked)
                {
                    compileOpt = true;
                    lightOpt = true;
                    compileTwo = true;
                }
                // Tool arguments in the same order as the labels in lightquality_Scroll.
                if (lightquality.Value == 0) //sets lighting quality
                {
                    quality = "checkerboard";
                }
                if (lightquality.Value == 1)
                {
                    quality = "direct_only";
                }
                if (lightquality.Value == 2)
                {
                    quality = "draft_low";
                }
                if (lightquality.Value == 3)
                {
                    quality = "draft_medium";
                }
                if (lightquality.Value == 4)
                {
                    quality = "draft_high";
                }
                if (lightquality.Value == 5)
                {
                    quality = "low";
                }
                if (lightquality.Value == 6)
                {
                    quality = "medium";
                }
                if (lightquality.Value == 7)
                {
                    quality = "high";
                }
                if (lightquality.Value == 8)
                {
                    quality = "super";
                }
                if (compileOpt) //Sets compile command string
                {
                    batchCommand = batchCommand + "\"" + toolsLocation + "\\h2tool.exe\" structure-new-from-ass \"" + asstxt.Text + "\" yes"; //Compiles .ass file
                    if (lightOpt)
                    {
                        batchCommand = batchCommand + "&&"; //adds "&&" if instructiion to light the map exists
                    }
                }
                if (lightOpt) //Sets lighting command string
                {
                    // Derives the scenario tag path from the .ass path: drop the extension, remove
                    // the structure folder level, then swap the data root for tags. Replace acts
                    // on every occurrence of each piece.
                    string scenarioTags = asstxt.Text.Replace(".ass", ""); //strips ".ass" off file path
                    if (scenarioTags.Contains(@"\structure\")) //sets file paths
                    {
                        scenarioTags = scenarioTags.Replace(@"\structure\", @"\");
                    }
                    if (scenarioTags.Contains(@"\data\"))
                    {
                        scenarioTags = scenarioTags.Replace(@"\data\", @"\tags\");
                    }
                    // The second argument is the .ass file name without extension, taken before
                    // any path rewriting.
                    batchCommand = batchCommand + "\"" + toolsLocation + "\\h2tool.exe\" lightmaps \"" + scenarioTags + "\" \"" + scenarioTagsName + "\" " + quality; //Adds the lighting option to compile string
                }
                // In the three-step mode the first console must close by itself so the recompile
                // can follow, so no pause is added there.
                if (!(compileTwo)) //adds "pause" so the user can see the command window upon completon
                {
                    batchCommand = batchCommand + "&&pause";
                }
                Process compileRun = Process.Start("cmd.exe", "/C \"" + batchCommand + "\""); //does all the stuff we just made it do
                // Blocks the UI thread until the console exits, including while it waits at pause
                // for a key, so the form does not respond meanwhile. The exit code is not checked,
                // so the recompile starts even if the first pass failed.
                compileRun.WaitForExit();
                if (compileTwo)
                {
                    // The second pass repeats the structure import after lighting and ends with
                    // its own pause.
                    batchCommand = "\"" + toolsLocation + "\\h2tool.exe\" structure-new-from-ass \"" + asstxt.Text + "\" yes";
                    batchCommand = batchCommand + "&&pause";
                    Process.Start("cmd.exe", "/C \"" + batchCommand + "\"");
                    //does it again...if the user selects that option
                }
            }
        }

        /// <summary>
        /// When the stored path is missing or no longer a file, the click only asks for the
        /// executable and saves it; launching takes a further click. File.Exists returns false for
        /// null or empty paths, which covers the first-run state.
        /// </summary>
        private void gravemind_Click(object sender, EventArgs e) //Opens or Locates Gravemind
        {
            if (!File.Exists(Gravemind))
            {
                OpenFileDialog read_file = new OpenFileDialog();
                read_file.Title = "Browse for Gravemind";
                // The dialog starts at the stored value, which is either a full file path or an
                // empty string.
                read_file.InitialDirectory = Gravemind;
                read_file.Filter = "Gravemind (*.exe)|*.exe";
                read_file.FilterIndex = 2;
                read_file.RestoreDirectory = true;
                if (read_file.ShowDialog() == DialogResult.OK)
                {
                    Gravemind = read_file.FileName;
                    InfoKey.SetValue("Gravemind", Gravemind);
                }
            }
            else
            {
                Process.Start(Gravemind);
            }
        }

        /// <summary>
        /// Same locate-then-launch pattern as gravemind_Click, keyed to the Entity value.
        /// </summary>
        private void entity_Click(object sender, EventArgs e) //Opens or Locates Entity
        {
            if (!File.Exists(Entity))
            {
                OpenFileDialog read_file = new OpenFileDialog();
                read_file.Title = "Browse for Entity";
                read_file.InitialDirectory = Entity;
                read_file.Filter = "Entity (*.exe)|*.exe";
                read_file.FilterIndex = 2;
                read_file.RestoreDirectory = true;
                if (read_file.ShowDialog() == DialogResult.OK)
                {
                    Entity = read_file.FileName;
                    InfoKey.SetValue("Entity", Entity);
                }
            }
            else
            {
                Process.Start(Entity);
            }
        }

        /// <summary>
        /// Same locate-then-launch pattern, saving and reading the Alteration value.
        /// </summary>
        private void alteration_Click(object sender, EventArgs e) //Opens or Locates Alteration
        {
            if (!File.Exists(Alteration))
            {
                OpenFileDialog read_file = new OpenFileDialog();
                read_file.Title = "Browse for Alteration";
                read_file.InitialDirectory = Alteration;
                read_file.Filter = "Alteration (*.exe)|*.exe";
                read_file.FilterIndex = 2;
                read_file.RestoreDirectory = true;
                if (read_file.ShowDialog() == DialogResult.OK)
                {
                    Alteration = read_file.FileName;
                    InfoKey.SetValue("Alteration", Alteration);
                }
            }
            else
            {
                Process.Start(Alteration);
            }
        }

        /// <summary>
        /// Same locate-then-launch pattern, saving and reading the MAX value.
        /// </summary>
        private void max_Click(object sender, EventArgs e) //Opens or Locates 3DS Max
        {
            if (!File.Exists(MAX))
            {
                OpenFileDialog read_file = new OpenFileDialog();
                read_file.Title = "Browse for 3DS MAX";
                read_file.InitialDirectory = MAX;
                read_file.Filter = "3DS MAX (*.exe)|*.exe";
                read_file.FilterIndex = 2;
                read_file.RestoreDirectory = true;
                if (read_file.ShowDialog() == DialogResult.OK)
                {
                    MAX = read_file.FileName;
                    InfoKey.SetValue("MAX", MAX);
                }
            }
            else
            {
                Process.Start(MAX);
            }
        }
    }
}
