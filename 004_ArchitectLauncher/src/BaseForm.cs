/*
 * Runs a fixed-size launcher window that starts the editor tools and the game, and builds command
 * lines for the command-line tool's level, text, bitmap and package tasks. The constructor
 * resolves the tools and game folders from HKEY_LOCAL_MACHINE, keeping hard-coded defaults when a
 * value is absent. It then loads, or on first run seeds, the per-task browse folders under an
 * HKEY_CURRENT_USER key. Each tab's Browse handler stores a lower-cased path in a static field and
 * enables its Compile button. The matching Compile handler reads that field, composes a cmd.exe
 * command chained with && and ending in pause, and passes it to launchShellCommands. The help
 * links open topics in the tools' compiled help file through hh.exe.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Windows.Forms;
using System.IO;
using Microsoft.Win32;
using System.Resources;

namespace ArchitectLauncher
{
    public partial class BaseForm : Form
    {
        /// <summary>
        /// Registry path under HKEY_CURRENT_USER where the four per-task browse folders are kept
        /// between runs.
        /// </summary>
        private static string APP_KEY_LOCATION = @"SOFTWARE\DrateLin\Architect Launcher";
        /// <summary>
        /// Lower-cased path of the last accepted file for each task, null until one is chosen; each
        /// Compile handler returns early while its field is null. Because they are static, every
        /// form instance shares them.
        /// </summary>
        private static string pathAssFile = null;
        private static string pathTxtFile = null;
        private static string pathImgFile = null;
        private static string pathMapFile = null;
        /// <summary>
        /// Fallback folders, overwritten by the constructor when the matching HKLM value exists.
        /// </summary>
        private static string toolsLocation = @"c:\program files\microsoft games\halo 2 editor";
        private static string gameLocation = @"c:\program files\microsoft games\halo 2";

        /// <summary>
        /// Start folders for each task's file dialog. loadBrowseLocations replaces them from the
        /// registry, and each successful browse updates and saves its own entry.
        /// </summary>
        private static string level_browseLocation = @"c:\program files\microsoft games\halo 2";
        private static string bitmap_browseLocation = @"c:\program files\microsoft games\halo 2";
        private static string text_browseLocation = @"c:\program files\microsoft games\halo 2";
        private static string package_browseLocation = @"c:\program files\microsoft games\halo 2";
        private static RegistryKey toolsLocationKey;
        private static RegistryKey gameLocationKey;
        /// <summary>
        /// Writable handle to the launcher's HKCU key, or null if it could neither be opened nor
        /// created, in which case saveBrowseLocations does nothing.
        /// </summary>
        private static RegistryKey app_browseKey;
        private static string myDocumentsFolder = null;
        /// <summary>
        /// Destination of the optional copy in package_Compile, built from the user's Documents
        /// folder.
        /// </summary>
        private static string customMapsFolder = null;

        public BaseForm()
        {
            // InitializeComponent must run first, because UpdateLightQualityText below reads
            // LightQualityText and its parent.
            InitializeComponent();
            toolsLocationKey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Halo 2");
            gameLocationKey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft Games\Halo 2\1.0");
            // Each lookup overrides the default only when both the key and the named value exist.
            if (toolsLocationKey != null)
            {
                if (toolsLocationKey.GetValue("tools_directory") != null)
                {
                    toolsLocation = (string)toolsLocationKey.GetValue("tools_directory");
                }
            }
            if (gameLocationKey != null)
            {
                if (gameLocationKey.GetValue("GameInstallDir") != null)
                {
                    gameLocation = (string)gameLocationKey.GetValue("GameInstallDir");
                }
            }
            // Must come after the tools lookup, since a first run seeds every browse folder with
            // toolsLocation.
            loadBrowseLocations();

            // The designer starts the bar at 5, and position 5 maps to TextLow in
            // LightQualityBar_Scroll, so the initial label matches the bar.
            UpdateLightQualityText(AdditionalMessages.TextLow);

            myDocumentsFolder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal);
            if (myDocumentsFolder != null)
            {
                // Appends a fixed subfolder path to Documents, and only when the folder lookup
                // returned non-null.
                customMapsFolder = myDocumentsFolder + @"\My Games\Halo 2\Maps";

            }
        }
        private void loadBrowseLocations()
        {
            // The second argument opens the key writable, so saveBrowseLocations can write through
            // this same handle.
            app_browseKey = Registry.CurrentUser.OpenSubKey(BaseForm.APP_KEY_LOCATION, true);
            if (app_browseKey != null)
            {
                // A value missing from an existing key leaves that task's current default
                // untouched.
                if (app_browseKey.GetValue("level_browseLocation") != null)
                {
                    level_browseLocation = (string)app_browseKey.GetValue("level_browseLocation");
                }
                if (app_browseKey.GetValue("bitmap_browseLocation") != null)
                {
                    bitmap_browseLocation = (string)app_browseKey.GetValue("bitmap_browseLocation");
                }
                if (app_browseKey.GetValue("text_browseLocation") != null)
                {
                    text_browseLocation = (string)app_browseKey.GetValue("text_browseLocation");
                }
                if (app_browseKey.GetValue("package_browseLocation") != null)
                {
                    package_browseLocation = (string)app_browseKey.GetValue("package_browseLocation");
                }
            }
            else
            {
                // First run: create the key and seed all four entries, and the in-memory fields,
                // with the tools folder.
                app_browseKey = Registry.CurrentUser.CreateSubKey(BaseForm.APP_KEY_LOCATION);
                if (app_browseKey != null)
                {
                    app_browseKey.SetValue("level_browseLocation", toolsLocation);
                    level_browseLocation = toolsLocation;
                    app_browseKey.SetValue("bitmap_browseLocation", toolsLocation);
                    bitmap_browseLocation = toolsLocation;
                    app_browseKey.SetValue("text_browseLocation", toolsLocation);
                    text_browseLocation = toolsLocation;
                    app_browseKey.SetValue("package_browseLocation", toolsLocation);
                    package_browseLocation = toolsLocation;
                    app_browseKey = Registry.CurrentUser.OpenSubKey(BaseForm.APP_KEY_LOCATION, true);
                }
            }
        }
        /// <summary>
        /// Writes all four folders back whenever any one of them changes. Any registry error is
        /// swallowed, so a failed save never interrupts the browse that triggered it.
        /// </summary>
        private void saveBrowseLocations()
        {
            if (app_browseKey != null)
            {
                try
                {
                    app_browseKey.SetValue("level_browseLocation", level_browseLocation);
                    app_browseKey.SetValue("bitmap_browseLocation", bitmap_browseLocation);
                    app_browseKey.SetValue("text_browseLocation", text_browseLocation);
                    app_browseKey.SetValue("package_browseLocation", package_browseLocation);
                }
                catch
                {
                }
            }
        }

        private void SpecificTasksGroupBox_Enter(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// launchHaloTool and launchHaloGame differ only in which resolved folder they pass to
        /// launchEXE.
        /// </summary>
        private void launchHaloTool(string exeFile, string args)
        {
            launchEXE(toolsLocation, exeFile, args);
        }
        private void launchHaloGame(string exeFile, string args)
        {
            launchEXE(gameLocation, exeFile, args);
        }
        /// <summary>
        /// Starts location\exeFile directly, with that folder as the working directory. A missing
        /// executable shows an error box and starts nothing. A null args leaves the argument string
        /// empty.
        /// </summary>
        private void launchEXE(string location, string exeFile, string args)
        {
            Process p = new Process();
            p.StartInfo.FileName = location + @"\" + exeFile;
            if (!File.Exists(p.StartInfo.FileName))
            {
                MessageBox.Show(@"The executable was not found in " + location + ".", "Error");
                return;
            }
            if (args != null) p.StartInfo.Arguments = args;
            p.StartInfo.UseShellExecute = false;
            p.StartInfo.RedirectStandardOutput = false;
            p.StartInfo.WorkingDirectory = location;
            p.Start();
        }
        /// <summary>
        /// Runs args through cmd.exe /C, which closes the window when the command ends. The whole
        /// string gets one more pair of quotes because cmd strips the first and last quote of such
        /// a line, which leaves the inner quoted paths intact. Callers append &amp;&amp;pause to
        /// keep the output visible; pause runs only if every earlier step succeeded.
        /// </summary>
        private void launchShellCommands(string args)
        {
            Process.Start("cmd.exe", @"/C " + "\"" + args + "\"");
        }
        
        private void LaunchSapien(object sender, EventArgs e)
        {
            launchHaloTool("h2sapien.exe", null);
        }
        private void LaunchGuerilla(object sender, EventArgs e)
        {
            launchHaloTool("h2guerilla.exe", null);
        }
        /// <summary>
        /// Opens a console that stays open (/k) and starts in the tools folder. cd /d also switches
        /// drive, and the tool is then run with no arguments.
        /// </summary>
        private void LaunchH2ToolWindow(object sender, EventArgs e)
        {
            Process.Start("cmd.exe", @"/k cd /d " + "\"" + toolsLocation + "\"" + "&&h2tool.exe");
        }

        private void LaunchHalo2(object sender, EventArgs e)
        {
            launchHaloGame("halo2.exe", null);
        }

        /// <summary>
        /// Returns true only when the file starts with the bytes FF FE, the UTF-16 little-endian
        /// byte order mark. Of the four bytes read, only the first two are checked. A file shorter
        /// than two bytes leaves the buffer zeroed and gives false.
        /// </summary>
        private bool isUnicodeText(string filePath)
        {
            using (FileStream fs = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                if (fs.CanSeek)
                {
                    Byte[] bytes = new Byte[4];
                    fs.Read(bytes, 0, 4);

                    if (bytes[0] == 0xff && bytes[1] == 0xfe)
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Accepts a file only if it passes isUnicodeText; otherwise the textbox shows a message
        /// and Compile is disabled.
        /// </summary>
        private void text_Browse(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog1 = new OpenFileDialog();
            openFileDialog1.Title = AdditionalMessages.BrowseText;
            openFileDialog1.InitialDirectory = text_browseLocation;
            openFileDialog1.Filter = @"unicode .txt files (*.txt)|*.txt";
            openFileDialog1.FilterIndex = 2;
            openFileDialog1.RestoreDirectory = true;

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                if (isUnicodeText(openFileDialog1.FileName)) 
                {
                    // The command uses the lower-cased copy, while the textbox keeps the original
                    // casing.
                    pathTxtFile = openFileDialog1.FileName.ToLowerInvariant();
                    TextFilenameText.Text = openFileDialog1.FileName;
                    textCompileButton.Enabled = true;
                    text_browseLocation = Path.GetDirectoryName(openFileDialog1.FileName);
                    saveBrowseLocations();
                }
                else
                {
                    TextFilenameText.Text = AdditionalMessages.FileIsNotUnicode;
                    textCompileButton.Enabled = false;
                }
            }
        }

        /// <summary>
        /// The tool is given the folder that holds the chosen file, not the file itself. E.g.
        /// c:\t\data\strings\a.txt runs new-strings on c:\t\data\strings.
        /// </summary>
        private void text_Compile(object sender, EventArgs e)
        {
            if (pathTxtFile == null) return;

            string textParentFolder   = Path.GetDirectoryName(pathTxtFile);
            launchShellCommands("\"" + toolsLocation + @"\h2tool.exe"+ "\"" + " new-strings " + "\"" + textParentFolder + "\"" + "&&pause");
        }
        
        private void package_Browse(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog1 = new OpenFileDialog();
            openFileDialog1.Title = AdditionalMessages.BrowseScenario;
            openFileDialog1.InitialDirectory = package_browseLocation;
            openFileDialog1.Filter = @"Halo Scenario (*.scenario)|*.scenario";
            openFileDialog1.FilterIndex = 2;
            openFileDialog1.RestoreDirectory = true;

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                string extfile = openFileDialog1.FileName.ToLowerInvariant();
                // A selection whose lower-cased name lacks .scenario is ignored, with no message.
                if (extfile.Contains(@".scenario"))
                {
                    pathMapFile = extfile;
                    packageFilenameText.Text = openFileDialog1.FileName;
                    packageCompileButton.Enabled = true;
                    package_browseLocation = Path.GetDirectoryName(openFileDialog1.FileName);
                    saveBrowseLocations();
                }
            }
        }

        private void package_Compile(object sender, EventArgs e)
        {

            if (pathMapFile == null) return;

            // build-cache-file gets the scenario path without its extension.
            string path = pathMapFile.Replace(@".scenario", "");

            string copyStatement = "";
            // The built map is looked for in a maps folder that replaces the last tags\ segment.
            // E.g. c:\t\tags\sc\m\m.scenario cuts to c:\t\tags\, which becomes c:\t\maps\, with
            // file m.map. So c:\t\maps\m.map is copied into the custom maps folder.
            if (CopyPackageCheckbox.Checked)
            {
                string directory = pathMapFile.ToLowerInvariant();
                int cutoff = directory.LastIndexOf(@"tags\");
                directory  = directory.Substring(0, cutoff + 5);
                directory  = directory.Replace(@"tags\", @"maps\");

                string filename = System.IO.Path.GetFileName(pathMapFile);
                filename = filename.Replace (@".scenario", ".map");

                // Chained with && so the copy runs only after a successful build.
                copyStatement = @"&&copy " + "\"" + directory + filename + "\"" + " " + "\"" + customMapsFolder + "\"";
            }
            launchShellCommands("\"" + toolsLocation + @"\h2tool.exe" + "\"" + " build-cache-file " + "\"" + path + "\"" + copyStatement + "&&pause");
        }

        /// <summary>
        /// Any file is accepted here; no content or extension check is made before Compile is
        /// enabled.
        /// </summary>
        private void bitmap_Browse(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog1 = new OpenFileDialog();
            openFileDialog1.Title = AdditionalMessages.BrowseBitmap;
            openFileDialog1.InitialDirectory = bitmap_browseLocation;
            openFileDialog1.Filter = @"All files (*.*)|*.*|Supported image files (*.tif, *.tga, *.jpg, *.bmp)|*.tif;*.tga;*.jpg;*.bmp";
            openFileDialog1.FilterIndex = 2;
            openFileDialog1.RestoreDirectory = true;

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                pathImgFile = openFileDialog1.FileName.ToLowerInvariant();
                bitmapFilenameText.Text = openFileDialog1.FileName;
                bitmapCompileButton.Enabled = true;
                bitmap_browseLocation = Path.GetDirectoryName(openFileDialog1.FileName);
                saveBrowseLocations();
            }
        }

        private void bitmap_Compile(object sender, EventArgs e)
        {
            if (pathImgFile == null) return;

            // Like text_Compile, this passes the containing folder rather than the chosen file.
            string imageFolder = Path.GetDirectoryName(pathImgFile);
            launchShellCommands("\"" + toolsLocation + @"\h2tool.exe" + "\"" + " bitmaps " + "\"" + imageFolder + "\"" + "&&pause");
        }

        private void level_Browse(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog1 = new OpenFileDialog();
            openFileDialog1.Title = AdditionalMessages.BrowseLevel;
            openFileDialog1.InitialDirectory = level_browseLocation;
            openFileDialog1.Filter = @".ASS files (*.ass)|*.ass";
            openFileDialog1.FilterIndex = 2;
            openFileDialog1.RestoreDirectory = true;

            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                string extfile = openFileDialog1.FileName.ToLowerInvariant();
                // A name without .ass is ignored, with no message.
                if (extfile.Contains(@".ass"))
                {
                    pathAssFile = extfile;
                    LevelFilenameText.Text = openFileDialog1.FileName;
                    levelCompileButton.Enabled = true;
                    level_browseLocation = Path.GetDirectoryName(openFileDialog1.FileName);
                    saveBrowseLocations();
                }
            }
        }
        /// <summary>
        /// Wired to the Click of all three radio buttons. Enables the quality group for the two
        /// modes that run lightmaps and disables it for compile-only.
        /// </summary>
        private void level_radioToggleLightGroup(object sender, EventArgs e)
        {
            if (this.radioCompileAndLight.Checked) LightQualityBox.Enabled = true;
            if (this.radioLightOnly.Checked) LightQualityBox.Enabled = true; 
            if (this.radioCompileOnly.Checked) LightQualityBox.Enabled = false;
        }
        
        private void level_Compile(object sender, EventArgs e)
        {
            // compileLevel starts null, and string += treats null as empty, so whichever part is
            // appended first begins the command.
            bool bCompile = false;
            bool bLight = false;
            string lightmapQuality = "draft_low";
            string compileLevel = null;
            if (pathAssFile == null) return;

            string filenameAss = System.IO.Path.GetFileNameWithoutExtension(pathAssFile);
            
            // The three radios share one container, so only one is checked; together these set
            // compile, light or both.
            if (this.radioCompileAndLight.Checked)
            {
                bCompile = true;
                bLight = true;
            }
            if (this.radioCompileOnly.Checked)
            {
                bCompile = true;
            }
            if (this.radioLightOnly.Checked)
            {
                bLight = true;
            }

            // The bar runs 0..8 (designer Maximum = 8), worst to best. These indices must stay in
            // step with the labels in LightQualityBar_Scroll.
            switch (LightQualityBar.Value)
            {
                case 0:
                    lightmapQuality = @"checkerboard";
                    break;

                case 1:
                    lightmapQuality = @"direct_only";
                    break;

                case 2:
                    lightmapQuality = @"draft_low";
                    break;

                case 3:
                    lightmapQuality = @"draft_medium";
                    break;

                case 4:
                    lightmapQuality = @"draft_high";
                    break;

                case 5:
                    lightmapQuality = @"low";
                    break;

                case 6:
                    lightmapQuality = @"medium";
                    break;

                case 7:
                    lightmapQuality = @"high";
                    break;

                case 8:
                    lightmapQuality = @"super";
                    break;
            }

            if (bCompile)
            {
                // structure-new-from-ass gets the full .ass path plus a trailing yes argument.
                compileLevel += 
                    "\"" + toolsLocation + @"\h2tool.exe" + "\"" 
                    + " structure-new-from-ass " 
                    + "\"" + pathAssFile + "\""
                    + " yes";
                // Joins the two steps so lighting runs only if the structure import succeeded.
                if (bLight) compileLevel += "&&";
            }
            
            if (bLight) 
            {
                // Derives the tag path from the source path. E.g. c:\t\data\sc\m\structure\m.ass
                // becomes c:\t\data\sc\m\structure\m, then c:\t\data\sc\m\m, then
                // c:\t\tags\sc\m\m. The lightmaps call gets that path, the bare name m and the
                // quality word, e.g. low at bar value 5.
                string filepath = pathAssFile.Replace(@".ass", "");

                //Remove the "\structure\" section of the path and replace it with "\" instead
                if (filepath.Contains(@"\structure\"))
                {
                    filepath = filepath.Replace(@"\structure\", @"\");
                }
                //Change "...\data\..." to "...\tags\..."
                if (filepath.Contains(@"\data\"))
                {
                    filepath = filepath.Replace(@"\data\", @"\tags\");
                }
                compileLevel += "\"" + toolsLocation + @"\h2tool.exe" + "\"" + " lightmaps " + "\"" + filepath + "\"" + @" "
                + filenameAss 
                + @" "
                + lightmapQuality;
            }
            // Appended in every case, after whichever steps were added above.
            compileLevel += "&&pause";
            launchShellCommands(compileLevel);
        }

        /// <summary>
        /// Opens the tools' help file in hh.exe. A non-null pagePath is appended after ::/ to jump
        /// to that topic inside the .chm; null opens the file at its default page.
        /// </summary>
        private static void launchHelpTopic(string pagePath)
        {
            Process p = new Process();
            p.StartInfo.FileName = "hh.exe";
            p.StartInfo.Arguments = toolsLocation + @"\Halo 2 Map Editor.chm";
            if (pagePath != null) p.StartInfo.Arguments = p.StartInfo.Arguments + @"::/" + pagePath;
            p.StartInfo.UseShellExecute = false;
            p.StartInfo.RedirectStandardOutput = false;
            p.Start();
        }
        private void level_Help(object sender, EventArgs e)
        {
            launchHelpTopic( AdditionalMessages.HelpLevelURL );
        }
        private void bitmap_Help(object sender, EventArgs e)
        {
            launchHelpTopic(AdditionalMessages.HelpBitmapURL);
        }
        private void text_Help(object sender, EventArgs e)
        {
            launchHelpTopic(AdditionalMessages.HelpTextURL);
        }
        private void package_Help(object sender, EventArgs e)
        {
            launchHelpTopic(AdditionalMessages.HelpPackageURL);
        }

        /// <summary>
        /// Maps bar positions 0 to 8 to labels in the same order as the quality words in
        /// level_Compile. A value outside that range leaves the text unchanged.
        /// </summary>
        private void LightQualityBar_Scroll(object sender, EventArgs e)
        {
            switch (LightQualityBar.Value)
            {
                case 0:
                    UpdateLightQualityText(AdditionalMessages.TextCheckerboard);
                    break;
                case 1:
                    UpdateLightQualityText(AdditionalMessages.TextDirectonly);
                    break;
                case 2:
                    UpdateLightQualityText(AdditionalMessages.TextDraftLow);
                    break;
                case 3:
                    UpdateLightQualityText(AdditionalMessages.TextDraftMedium);
                    break;
                case 4:
                    UpdateLightQualityText(AdditionalMessages.TextDraftHigh);
                    break;
                case 5:
                    UpdateLightQualityText(AdditionalMessages.TextLow);
                    break;
                case 6:
                    UpdateLightQualityText(AdditionalMessages.TextMedium);
                    break;
                case 7:
                    UpdateLightQualityText(AdditionalMessages.TextHigh);
                    break;
                case 8:
                    UpdateLightQualityText(AdditionalMessages.TextSuper);
                    break;
            }

        }

        /// <summary>
        /// Sets the text, then centres the label horizontally in its parent from the current widths
        /// using integer division. E.g. parent 241 wide and label 90 wide gives Left = 151 / 2 =
        /// 75.
        /// </summary>
        private void UpdateLightQualityText(string text)
        {
            LightQualityText.Text = text;
            int labelCenter = (LightQualityText.Parent.Width - LightQualityText.Width) / 2;
            LightQualityText.Left = labelCenter;
        }
    }
}
