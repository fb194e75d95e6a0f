/*
 * Drives the launcher's main form by calling its event handlers by name through the harness, then
 * checks either control state or the command lines the harness recorded. The constructor wipes the
 * remembered browse folders from the current user's registry and opens a fresh form for each test;
 * Dispose closes that form before disposing the harness. Commands are compared as exact text, so
 * paths, casing, slashes and the trailing pause all matter. Tests run one at a time because they
 * share that registry key and static path fields on the form.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using LauncherTests;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ArchitectLauncher.Tests
{
    public class BaseFormTests : IDisposable
    {
        private const string BrowseKey = @"SOFTWARE\DrateLin\Architect Launcher";
        private readonly LauncherHarness H = new LauncherHarness();
        private BaseForm Window;

        public BaseFormTests()
        {
            // The false argument stops this from throwing when the key does not exist yet, as on a
            // first run.
            Registry.CurrentUser.DeleteSubKeyTree(BrowseKey, false);
            Window = Open();
        }

        public void Dispose()
        {
            Window.Close();
            H.Dispose();
        }

        private static BaseForm Open()
        {
            var F = new BaseForm();
            // Show returns at once, unlike ShowDialog, so the test can go on driving the form from
            // its own thread.
            F.Show();
            return F;
        }

        private T Get<T>(string Name)
        {
            return LauncherHarness.Control<T>(Window, Name);
        }

        [Fact]
        public void OpensWithEveryMessageAndTheLabelFollowsTheBar()
        {
            // Filtering on string type leaves out ResourceManager and Culture, so only message
            // properties are read; an empty or missing resource fails with the property's name.
            foreach (PropertyInfo Message in typeof(BaseForm).Assembly.GetType("ArchitectLauncher.AdditionalMessages").GetProperties(BindingFlags.NonPublic | BindingFlags.Static).Where(P => P.PropertyType == typeof(string)))
                Assert.False(string.IsNullOrEmpty((string)Message.GetValue(null)), Message.Name);

            // Nothing to compile is chosen yet, and Compile Only runs no lightmaps.
            foreach (string Name in new[] { "levelCompileButton", "textCompileButton", "bitmapCompileButton", "packageCompileButton", "LightQualityBox" })
                Assert.False(Get<Control>(Name).Enabled, Name);

            var Bar = Get<TrackBar>("LightQualityBar");
            var Label = Get<Label>("LightQualityText");
            // Checkerboard sits at 0 and Super at 8; each change of Value is followed by an
            // explicit call to the Scroll handler before the label is read.
            Assert.Equal("Low", Label.Text);
            Bar.Value = 0;
            H.Click(Window, "LightQualityBar_Scroll");
            Assert.Equal("Checkerboard", Label.Text);
            Bar.Value = 8;
            H.Click(Window, "LightQualityBar_Scroll");
            Assert.Equal("Super", Label.Text);
            // The label is recentred in its parent after its text changes: a parent 200 wide and a
            // label 60 wide put Left at 70, by integer division.
            Assert.Equal((Label.Parent.Width - Label.Width) / 2, Label.Left);
        }

        [Fact]
        public void KitProgramsGameAndToolsWindowStart()
        {
            foreach (string Handler in new[] { "LaunchSapien", "LaunchGuerilla", "LaunchHalo2", "LaunchH2ToolWindow" })
                H.Click(Window, Handler);
            // The expected lines are written in ordinal order and the four logged lines are sorted
            // the same way, so click order does not matter; only the tools window goes through cmd
            // /k and stays open in the kit folder.
            Assert.Equal(LauncherHarness.AsLogged("cmd.exe /k cd /d " + H.Kit + "&&h2tool.exe", "h2guerilla.exe", "h2sapien.exe", "halo2.exe"),
                H.Logged(4).OrderBy(L => L, StringComparer.Ordinal));
        }

        [Fact]
        public void LevelCompileRunsTheChosenStepsWithTheLightQuality()
        {
            H.FileName = H.NewFile("Data/scenarios/foo/structure/Foo.ass", new byte[1]);
            H.Click(Window, "level_Browse");
            // Choosing a file through the browse handler is what enables the level compile button.
            Assert.True(Get<Button>("levelCompileButton").Enabled);
            // The dialog on Windows gives a path with backslashes; MONO_IOMAP lets it stand here.
            typeof(BaseForm).GetField("pathAssFile", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, H.Folder + @"\data\scenarios\foo\structure\foo.ass");
            // With Value 3 the lightmap step passes draft_medium as its quality.
            Get<TrackBar>("LightQualityBar").Value = 3;

            string Structure = "\"" + H.Kit + "\\h2tool.exe\" structure-new-from-ass \"" + H.Folder + @"\data\scenarios\foo\structure\foo.ass"" yes";
            // The lightmap step names the scenario, not the structure file:
            // data\scenarios\foo\structure\foo.ass becomes tags\scenarios\foo\foo, with foo as the
            // last argument.
            string Light = "\"" + H.Kit + "\\h2tool.exe\" lightmaps \"" + H.Folder + @"\tags\scenarios\foo\foo"" foo draft_medium";
            foreach (var Mode in new[] {
                new[] { "radioCompileOnly", Structure },
                new[] { "radioLightOnly", Light },
                new[] { "radioCompileAndLight", Structure + "&&" + Light } }) {
                Get<RadioButton>(Mode[0]).Checked = true;
                // Checking a radio button is followed by an explicit call to the toggle handler,
                // which decides whether the light quality group is enabled.
                H.Click(Window, "level_radioToggleLightGroup");
                Assert.Equal(Mode[0] != "radioCompileOnly", Get<GroupBox>("LightQualityBox").Enabled);
                H.Click(Window, "level_Compile");
                // Each mode wraps its steps in cmd /C with a trailing pause, and every double
                // quote is dropped from the expected text before comparing.
                Assert.Equal(LauncherHarness.AsLogged(("cmd.exe /C " + Mode[1] + "&&pause").Replace("\"", "")), H.Logged(1));
            }
        }

        [Fact]
        public void TextBitmapAndPackageCommands()
        {
            H.FileName = H.NewFile("plain/strings.txt", Encoding.ASCII.GetBytes("hello"));
            H.Click(Window, "text_Browse");
            // ASCII bytes with no byte order mark are refused: the name box shows the warning
            // instead and compile stays disabled, while UTF-16 text with its preamble is accepted.
            Assert.Equal("File Is Not Unicode", Get<TextBox>("TextFilenameText").Text);
            Assert.False(Get<Button>("textCompileButton").Enabled);
            H.FileName = H.NewFile("unicode/strings.txt", Encoding.Unicode.GetPreamble().Concat(Encoding.Unicode.GetBytes("hi")).ToArray());
            H.Click(Window, "text_Browse");
            Assert.True(Get<Button>("textCompileButton").Enabled);
            H.Click(Window, "text_Compile");
            // new-strings gets the lower-cased folder that holds the text file, joined with a
            // forward slash, not the file itself.
            Assert.Equal(LauncherHarness.AsLogged("cmd.exe /C " + H.Kit + "\\h2tool.exe new-strings " + H.Folder.ToLowerInvariant() + "/unicode&&pause"), H.Logged(1));

            H.FileName = H.NewFile("data/art/rock.tif", new byte[1]);
            H.Click(Window, "bitmap_Browse");
            H.Click(Window, "bitmap_Compile");
            // bitmaps likewise gets the folder of the chosen image, data/art, not the .tif file.
            Assert.Equal(LauncherHarness.AsLogged("cmd.exe /C " + H.Kit + "\\h2tool.exe bitmaps " + H.Folder.ToLowerInvariant() + "/data/art&&pause"), H.Logged(1));

            H.FileName = H.NewFile("tags/scenarios/foo/foo.scenario", new byte[1]);
            H.Click(Window, "package_Browse");
            typeof(BaseForm).GetField("pathMapFile", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, H.Folder.ToLowerInvariant() + @"\tags\scenarios\foo\foo.scenario");
            string Build = "cmd.exe /C " + H.Kit + "\\h2tool.exe build-cache-file " + H.Folder.ToLowerInvariant() + @"\tags\scenarios\foo\foo";
            string Custom = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\My Games\Halo 2\Maps";
            H.Click(Window, "package_Compile");
            // With the copy box as the form opened it, the built maps\foo.map is also copied to
            // the Halo 2 Maps folder under the user's documents; unchecking it leaves only the
            // build.
            Assert.Equal(LauncherHarness.AsLogged(Build + "&&copy " + H.Folder.ToLowerInvariant() + @"\maps\foo.map " + Custom + "&&pause"), H.Logged(1));
            Get<CheckBox>("CopyPackageCheckbox").Checked = false;
            H.Click(Window, "package_Compile");
            Assert.Equal(LauncherHarness.AsLogged(Build + "&&pause"), H.Logged(1));
        }

        [Fact]
        public void HelpTopicsOpenAndBrowseFoldersAreRemembered()
        {
            foreach (string Handler in new[] { "level_Help", "text_Help", "bitmap_Help", "package_Help" })
                H.Click(Window, Handler);
            string Chm = "hh.exe " + H.Kit + "\\Halo 2 Map Editor.chm::/";
            // Each help handler opens one topic of the kit's help file through hh.exe; the four
            // are sorted ordinally like the launch test.
            Assert.Equal(LauncherHarness.AsLogged(Chm + "BuildingCacheFiles.html", Chm + "CreatingUnicodeStrings.html", Chm + "ImportBitmaps.html", Chm + "ImportStructure.html"),
                H.Logged(4).OrderBy(L => L, StringComparer.Ordinal));

            RegistryKey Key = Registry.CurrentUser.OpenSubKey(BrowseKey);
            // No level file was browsed here, yet the cleared key already holds the kit folder as
            // the level location.
            Assert.Equal(H.Kit, Key.GetValue("level_browseLocation"));
            H.FileName = H.NewFile("data/art/rock.tif", new byte[1]);
            H.Click(Window, "bitmap_Browse");
            Assert.Equal(H.Folder + "/data/art", Registry.CurrentUser.OpenSubKey(BrowseKey).GetValue("bitmap_browseLocation"));
            // Browsing a bitmap stores that file's folder under its own value and leaves the level
            // value unchanged.
            Assert.Equal(H.Kit, Registry.CurrentUser.OpenSubKey(BrowseKey).GetValue("level_browseLocation"));
        }
    }
}
