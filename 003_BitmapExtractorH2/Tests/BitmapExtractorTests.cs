/*
 * Tests the bitmap extractor through four paths: Settings save and load, MainForm opening and
 * extracting a tag, BatchExtractor with a dropped set of files, and the library check in
 * Program.Main. Each test works in its own temporary folder, which has a tags subfolder and is
 * deleted in Dispose. Private fields and handlers are reached by reflection. Modal windows are
 * closed by WindowCloser so that the calls that open them return to the test. Parallel runs are
 * off because the tests share Application.OpenForms and the ILUT.dll beside the program.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using HaloBitmapInterface.Tests;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Bitmap_Extractor_H2.Tests
{
    public class BitmapExtractorTests : IDisposable
    {
        /// <summary>
        /// A new name is made for each test instance, so leftovers from one test cannot affect
        /// another.
        /// </summary>
        private readonly string Folder = Path.Combine(Path.GetTempPath(), "beh2-" + Guid.NewGuid().ToString("N"));

        public BitmapExtractorTests()
        {
            Directory.CreateDirectory(Path.Combine(Folder, "tags"));
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }

        /// <summary>
        /// If a field has been renamed, GetField returns null and this call throws instead of
        /// returning a value.
        /// </summary>
        private static T Field<T>(object Owner, string Name)
        {
            return (T)Owner.GetType().GetField(Name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Owner);
        }

        /// <summary>
        /// Args must match the handler's parameters. For event handlers that means the sender
        /// followed by the event arguments.
        /// </summary>
        private static void Call(object Owner, string Name, params object[] Args)
        {
            Owner.GetType().GetMethod(Name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Owner, Args);
        }

        /// <summary>
        /// Writes a tag holding two A8R8G8B8 images, 4 x 2 and 2 x 2, which the list shows as items
        /// 0 and 1.
        /// </summary>
        private string GoodTag(string Name)
        {
            string file = Path.Combine(Folder, "tags", Name);
            TagWriter.Write(file, true, TagWriter.Argb(4, 2), TagWriter.Argb(2, 2));
            return file;
        }

        [Fact]
        public void SettingsComeBackAsSavedAndAVanishedFolderClearsItsFlag()
        {
            string config = Path.Combine(Folder, "test.cfg");
            string h1 = Directory.CreateDirectory(Path.Combine(Folder, "h1tags")).FullName;
            string h2 = Directory.CreateDirectory(Path.Combine(Folder, "h2tags")).FullName;
            // The config file does not exist yet, so the settings start with neither tags folder
            // marked as installed.
            var S = new Settings(config);
            Assert.False(S.Halo1Installed);
            S.Halo1TagsDir = h1;
            S.Halo2TagsDir = h2;
            S.AlwaysOverwrite = false;
            S.BatchExtractExtension = 5;
            S.BackgrndColor = Color.FromArgb(255, 1, 2, 3);
            S.Save(config);

            var Loaded = new Settings(config);
            // Both installed flags come back true because both saved folders still exist when the
            // file is read.
            Assert.True(Loaded.Halo1Installed && Loaded.Halo2Installed);
            Assert.Equal(h1, Loaded.Halo1TagsDir);
            Assert.Equal(h2, Loaded.Halo2TagsDir);
            Assert.False(Loaded.AlwaysOverwrite);
            Assert.Equal(5, Loaded.BatchExtractExtension);
            // The colours are compared as ARGB numbers, since Color equality also compares how the
            // colour was made, not just its value.
            Assert.Equal(Color.FromArgb(255, 1, 2, 3).ToArgb(), Loaded.BackgrndColor.ToArgb());

            // After one folder is deleted, loading clears that folder's flag and path and keeps
            // the other folder.
            Directory.Delete(h1);
            var Again = new Settings(config);
            Assert.False(Again.Halo1Installed);
            Assert.Equal("", Again.Halo1TagsDir);
            Assert.Equal(h2, Again.Halo2TagsDir);
        }

        [Fact]
        public void MainFormListsPreviewsAndExtractsATag()
        {
            var Main = new MainForm();
            Main.OpenTag(GoodTag("two.bitmap"));

            var Images = Field<ListBox>(Main, "ImagesList");
            Assert.Equal(new[] { "0: 4 x 2 A8R8G8B8", "1: 2 x 2 A8R8G8B8" }, Images.Items.Cast<string>());
            Assert.NotNull(Field<PictureBox>(Main, "PreviewBox").Image);

            // Extracting a single image adds the image index to the name. Index 1 saved as one.png
            // becomes one_1.png.
            Images.SelectedIndex = 1;
            Assert.True(Main.Extract(Path.Combine(Folder, "one.png"), false));
            Assert.True(File.Exists(Path.Combine(Folder, "one_1.png")));
            // Extracting all keeps the given name for image 0, which is the 4 x 2 image, and adds
            // _1 for image 1.
            Assert.True(Main.Extract(Path.Combine(Folder, "all.bmp"), true));
            using (var First = new Bitmap(Path.Combine(Folder, "all.bmp")))
                Assert.Equal(new Size(4, 2), First.Size);
            Assert.True(File.Exists(Path.Combine(Folder, "all_1.bmp")));

            string Broken = Path.Combine(Folder, "broken.bitmap");
            // A file of 300 zero bytes fails to load. The failure leaves no tag open and an empty
            // list, and Extract then returns false.
            File.WriteAllBytes(Broken, new byte[300]);
            Main.OpenTag(Broken);
            Assert.Null(Main.BitmapTag);
            Assert.Empty(Images.Items);
            Assert.False(Main.Extract(Path.Combine(Folder, "none.png"), true));
            Main.Dispose();
        }

        [Fact]
        public void BatchExtractorExtractsGoodTagsAndListsTheBadOnes()
        {
            string Good = GoodTag("good.bitmap");
            string Broken = Path.Combine(Folder, "tags", "broken.bitmap");
            File.WriteAllBytes(Broken, new byte[300]);
            var Batch = new BatchExtractor();
            // Index 5 picks PNG, as the .png output names below confirm.
            Field<ComboBox>(Batch, "ExtTagType").SelectedIndex = 5;
            var Drop = new DataObject(DataFormats.FileDrop, new[] { Good, Broken, Path.Combine(Folder, "notes.txt") });
            Call(Batch, "BitmapsList_DragEnter", Batch, new DragEventArgs(Drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.None));
            // Of the three dropped paths only the two .bitmap files are listed. The .txt path is
            // left out.
            Assert.Equal(2, Field<ListBox>(Batch, "BitmapsList").Items.Count);

            object[] Listed = null;
            using (var Closer = new WindowCloser("BadFilesDlg"))
            {
                // The dialog's list is read before WindowCloser closes the dialog, so the handler
                // can return.
                Closer.Inspect = F => Listed = ((ListBox)F.Controls.Find("listBox1", false)[0]).Items.Cast<object>().ToArray();
                Call(Batch, "ExtTagsBtn_Click", Batch, EventArgs.Empty);
            }

            Assert.Equal(new object[] { Broken }, Listed);
            // Output goes into a data folder beside tags, and both images of the good tag are
            // written there.
            Assert.Equal(new[] { "good.png", "good_1.png" }, Directory.GetFiles(Path.Combine(Folder, "data")).Select(Path.GetFileName).OrderBy(N => N));
            Batch.Dispose();
        }

        [Fact]
        public void StartCheckRefusesWhenALibraryIsMissing()
        {
            // Main is private and static, so it is found by reflection and invoked with no target
            // and no arguments.
            var Main = typeof(MainForm).Assembly.GetType("Bitmap_Extractor_H2.Program").GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static);
            string Ilut = Path.Combine(Application.StartupPath, "ILUT.dll");
            // With ILUT.dll moved aside, only the "Missing File." message box appears and MainForm
            // never opens.
            File.Move(Ilut, Ilut + ".away");
            try
            {
                using (var Closer = new WindowCloser("MessageBox", "MainForm"))
                {
                    Main.Invoke(null, null);
                    Assert.Equal(new[] { "Missing File." }, Closer.Closed.Select(F => F.Text));
                }
            }
            finally
            {
                // The library is put back in finally, so the second half of this test and later
                // tests still find it even if the assertion fails.
                File.Move(Ilut + ".away", Ilut);
            }
            using (var Closer = new WindowCloser("MessageBox", "MainForm"))
            {
                Main.Invoke(null, null);
                // With the library present, the only window shown is MainForm itself.
                Assert.Equal(new[] { "Bitmap Extractor H2" }, Closer.Closed.Select(F => F.Text));
            }
        }
    }
}
