/*
 * Tests the launcher window end to end by calling its private handlers and reading its private
 * controls through LauncherHarness. Each test deletes the settings key and then shows a new Form1,
 * so every test begins from a first load. The tests check the registry values, the control states
 * and the command lines that the started programs wrote to the harness log. Parallel runs are
 * turned off because the tests share one registry key, one log file and Application.OpenForms.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using LauncherTests;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Halo_2_Map_Editor_Launcher.Tests
{
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// Every test deletes this key under HKEY_CURRENT_USER, so the form always finds it missing
        /// and has to create it.
        /// </summary>
        private const string SettingsKey = @"SOFTWARE\Microsoft\Microsoft Games\Halo 2\OBROTIA\Halo 2 Map Editor Launcher";
        /// <summary>
        /// xUnit builds a new instance for each test, so each test gets its own harness and folder.
        /// The field initializer runs before the constructor body, so the log is already cleared
        /// and the dialog timer is running when the form opens.
        /// </summary>
        private readonly LauncherHarness H = new LauncherHarness();
        /// <summary>
        /// Some tests close and reopen the window and assign the new form here, so Dispose always
        /// closes whichever form is current.
        /// </summary>
        private Form1 Window;

        public Form1Tests()
        {
            // Passing false means a missing key is not an error, which matters on the very first
            // run.
            Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, false);
            Window = Open();
        }

        public void Dispose()
        {
            // The window is closed before the harness is disposed, because disposing the harness
            // deletes Folder.
            Window.Close();
            H.Dispose();
        }

        /// <summary>
        /// Show raises the form's Load event, so whatever the form does at load time has already
        /// happened when Open returns.
        /// </summary>
        private static Form1 Open()
        {
            var F = new Form1();
            F.Show();
            return F;
        }

        /// <summary>
        /// The name must match a private field of Form1 exactly, because the field is looked up by
        /// reflection.
        /// </summary>
        private T Get<T>(string Name)
        {
            return LauncherHarness.Control<T>(Window, Name);
        }

        [Fact]
        public void FirstLoadWritesDefaultsAndTheNextLoadReadsTheChangesBack()
        {
            // The key was written by the load in the constructor. BrowseAss starts as the kit
            // folder, CopyMapToCustom is stored as the string "False", and Gravemind starts empty.
            RegistryKey Key = Registry.CurrentUser.OpenSubKey(SettingsKey);
            Assert.Equal(H.Kit, Key.GetValue("BrowseAss"));
            Assert.Equal("False", Key.GetValue("CopyMapToCustom"));
            Assert.Equal("", Key.GetValue("Gravemind"));

            Get<TextBox>("renamemaptxt").Text = "mymap";
            Get<CheckBox>("renamemap").Checked = true;
            Get<CheckBox>("scenariotocustom").Checked = true;
            // The values set above have to survive this Close and the following Open.
            Window.Close();

            Window = Open();
            Assert.Equal("mymap", Get<TextBox>("renamemaptxt").Text);
            Assert.True(Get<CheckBox>("renamemap").Checked);
            Assert.True(Get<CheckBox>("scenariotocustom").Checked);
            // Checking scenariotocustom before closing does not turn scenariotodefault on when the
            // settings are read back.
            Assert.False(Get<CheckBox>("scenariotodefault").Checked);
        }

        [Fact]
        public void LevelCompileRunsTheChosenStepsWithTheLightQuality()
        {
            // A scroll event with the value unchanged must leave the quality label as it was.
            string StartLabel = Get<Label>("quality").Text;
            H.Click(Window, "lightquality_Scroll");
            Assert.Equal(StartLabel, Get<Label>("quality").Text);

            // The file sits under data/scenarios/foo/structure. From that path the lightmaps
            // command below gets the folder tags\scenarios\foo\foo and the name foo.
            string Ass = H.NewFile("data/scenarios/foo/structure/foo.ass", new byte[1]);
            H.FileName = Ass;
            H.Click(Window, "levelbrowse_Click");
            Assert.Equal(Ass, Get<TextBox>("asstxt").Text);
            Assert.True(Get<Button>("levelcompile").Enabled);
            // A successful browse saves the folder of the chosen file as BrowseAss.
            Assert.Equal(Path.GetDirectoryName(Ass), Registry.CurrentUser.OpenSubKey(SettingsKey).GetValue("BrowseAss"));

            // The dialog on Windows gives a path with backslashes; MONO_IOMAP lets it stand here.
            Get<TextBox>("asstxt").Text = H.Folder + @"\data\scenarios\foo\structure\foo.ass";
            // This value 8 is what appears as "super" in the expected lightmaps command.
            Get<TrackBar>("lightquality").Value = 8;
            string Structure = "cmd.exe /C " + H.Kit + "h2tool.exe structure-new-from-ass " + H.Folder + @"\data\scenarios\foo\structure\foo.ass yes";
            string Light = H.Kit + "h2tool.exe lightmaps " + H.Folder + @"\tags\scenarios\foo\foo foo super";
            // Each row holds a radio button name followed by the lines it should log.
            // compilelightcompile opens two cmd windows: the first runs structure then light
            // without pause, and the second runs structure with pause.
            var Expected = new[] {
                new[] { "compile", Structure + "&&pause" },
                new[] { "light", "cmd.exe /C " + Light + "&&pause" },
                new[] { "compilelight", Structure + "&&" + Light + "&&pause" },
                new[] { "compilelightcompile", Structure + "&&" + Light, Structure + "&&pause" },
            };
            foreach (var Mode in Expected) {
                Get<RadioButton>(Mode[0]).Checked = true;
                H.Click(Window, "levelcompile_Click");
                // AsLogged removes the backslashes, as they are removed from the logged lines.
                // Logged waits for the given number of lines and then deletes the log, so each
                // mode is checked against a fresh log.
                Assert.Equal(LauncherHarness.AsLogged(Mode.Skip(1).ToArray()), H.Logged(Mode.Length - 1));
            }
        }

        [Fact]
        public void TextCompileTakesOnlyUnicodeFiles()
        {
            // A file with plain ASCII bytes and no byte-order mark is rejected. The text box shows
            // the message and the compile button stays disabled.
            H.FileName = H.NewFile("plain/strings.txt", Encoding.ASCII.GetBytes("hello"));
            H.Click(Window, "textbrowse_Click");
            Assert.Equal("File Is Not Unicode", Get<TextBox>("textdoctxt").Text);
            Assert.False(Get<Button>("textfilecompile").Enabled);

            // The UTF-16 little-endian byte-order mark in front of the text makes the file count
            // as Unicode.
            H.FileName = H.NewFile("unicode/strings.txt", Encoding.Unicode.GetPreamble().Concat(Encoding.Unicode.GetBytes("hello")).ToArray());
            H.Click(Window, "textbrowse_Click");
            Assert.Equal(H.FileName, Get<TextBox>("textdoctxt").Text);
            Assert.True(Get<Button>("textfilecompile").Enabled);
            H.Click(Window, "textfilecompile_Click");
            // new-strings is given the folder that holds the chosen file, not the file itself.
            Assert.Equal(new[] { "cmd.exe /C " + H.Kit + "h2tool.exe new-strings " + H.Folder + "/unicode&&pause" }, H.Logged(1));
        }

        [Fact]
        public void BitmapCompileTakesTheImagesFolder()
        {
            H.FileName = H.NewFile("data/art/rock.tif", new byte[1]);
            H.Click(Window, "bitmapbrowse_Click");
            Assert.True(Get<Button>("bitmapcompile").Enabled);
            H.Click(Window, "bitmapcompile_Click");
            // bitmaps is likewise given the folder of the chosen image, here data/art.
            Assert.Equal(new[] { "cmd.exe /C " + H.Kit + "h2tool.exe bitmaps " + H.Folder + "/data/art&&pause" }, H.Logged(1));
        }

        [Fact]
        public void PackagingBuildsTheMapThenRenamesAndCopiesIt()
        {
            H.FileName = H.NewFile("tags/scenarios/foo/foo.scenario", new byte[1]);
            H.Click(Window, "scenariobrowse_Click");
            Assert.True(Get<Button>("scenariocompile").Enabled);
            Get<TextBox>("scenariotxt").Text = H.Folder + @"\tags\scenarios\foo\foo.scenario";
            // build-cache-file is given the scenario path with its .scenario extension dropped.
            string Build = "cmd.exe /C " + H.Kit + "h2tool.exe build-cache-file " + H.Folder + @"\tags\scenarios\foo\foo";
            // The rename and copy steps expect the built map under the lower-cased root folder
            // followed by \maps\.
            string Maps = H.Folder.ToLowerInvariant() + @"\maps\";

            H.Click(Window, "scenariocompile_Click");
            Assert.Equal(LauncherHarness.AsLogged(Build + "&&pause"), H.Logged(1));

            Get<TextBox>("renamemaptxt").Text = "bar.map";
            Get<CheckBox>("renamemap").Checked = true;
            Get<CheckBox>("scenariotocustom").Checked = true;
            H.Click(Window, "scenariocompile_Click");
            string Custom = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\My Games\Halo 2\Maps";
            // With renaming and the custom copy both on, the command chains three steps: build,
            // rename foo.map to bar.map, then copy bar.map into the user's custom Maps folder.
            Assert.Equal(LauncherHarness.AsLogged(Build + "&&rename " + Maps + "foo.map bar.map&&copy " + Maps + "bar.map " + Custom + "&&pause"), H.Logged(1));

            Get<CheckBox>("renamemap").Checked = false;
            Get<CheckBox>("scenariotodefault").Checked = true;
            // The two copy targets exclude each other, so checking the default target clears the
            // custom one.
            Assert.False(Get<CheckBox>("scenariotocustom").Checked);
            H.Click(Window, "scenariocompile_Click");
            // With renaming off, the map keeps its built name foo.map and is copied into the
            // game's Maps folder.
            Assert.Equal(LauncherHarness.AsLogged(Build + "&&copy " + Maps + "foo.map " + H.Stubs + "/game/Maps&&pause"), H.Logged(1));
        }

        [Fact]
        public void KitProgramsAndTheGameStart()
        {
            foreach (string Handler in new[] { "sapien_Click", "guerilla_Click", "guerillaunlocked_Click", "halo_Click" })
                H.Click(Window, Handler);
            // The four programs start on their own, so their lines can arrive in any order and are
            // sorted first. An ordinal sort puts upper case before lower case, so H2Guerilla and
            // H2Sapien come before h2guerillaDONE and halo2.
            Assert.Equal(new[] { "H2Guerilla.exe", "H2Sapien.exe", "h2guerillaDONE.exe", "halo2.exe" }, H.Logged(4).OrderBy(L => L, StringComparer.Ordinal));
        }

        [Fact]
        public void ALocatedProgramIsRememberedAndStartsOnTheNextClick()
        {
            // The harness gives this path to the file dialog that the first click opens. That
            // click only saves the path under Gravemind.
            H.FileName = H.Stubs + "/programs/Gravemind.exe";
            H.Click(Window, "gravemind_Click");
            Assert.Equal(H.FileName, Registry.CurrentUser.OpenSubKey(SettingsKey).GetValue("Gravemind"));
            Assert.Empty(H.Logged(0));

            Window.Close();
            Window = Open();
            // After the reopen, the saved path is read back and the click starts the program
            // without showing a dialog.
            H.Click(Window, "gravemind_Click");
            Assert.Equal(new[] { "Gravemind.exe" }, H.Logged(1));
        }
    }
}
