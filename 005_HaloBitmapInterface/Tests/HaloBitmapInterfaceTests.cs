/*
 * Builds small bitmap tags in both layouts with TagWriter in a temporary folder for each test,
 * opens them with HaloBitmapInterface and checks what it parsed: the edition, the pixel data base
 * address and each image's size, offset, byte count and flags. Other tests decode pixels through
 * GetImage, including a DXT1 block and a fitted resize. They also save images under numbered names
 * with and without overwrite, and feed broken or missing files to check that ErrorFlag is set and
 * messages reach HBIDebug.txt beside the executable.
 */
using System;
using System.Linq;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevILInterface;
using Xunit;

namespace HaloBitmapInterface.Tests
{
    public class HaloBitmapInterfaceTests : IDisposable
    {
        /// <summary>
        /// A GUID keeps each test's folder unique; Dispose deletes it with everything written
        /// inside.
        /// </summary>
        private readonly string Folder = Path.Combine(Path.GetTempPath(), "hbi-" + Guid.NewGuid().ToString("N"));
        private static readonly string DebugFile = Path.Combine(Application.StartupPath, "HBIDebug.txt");

        public HaloBitmapInterfaceTests()
        {
            Directory.CreateDirectory(Folder);
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }

        private string TwoImageTag(bool Halo2)
        {
            string file = Path.Combine(Folder, "two.bitmap");
            var second = TagWriter.Argb(2, 2);
            // Flags 2 and 8 together are expected to read back as Compressed, Swizzled.
            second.Flags = 2 | 8;
            TagWriter.Write(file, Halo2, TagWriter.Argb(4, 2), second);
            return file;
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void OpensEitherEditionWithItsSizesAndOffsets(bool Halo2)
        {
            var HBI = new HaloBitmapInterface(TwoImageTag(Halo2), 0);

            Assert.False(HBI.ErrorFlag);
            Assert.Equal(Halo2 ? HaloBitmapInterface.HaloVersion.Halo2Vista : HaloBitmapInterface.HaloVersion.HaloCE, HBI.Version);
            long baseAddress = Halo2 ? HBI.Halo2Bitmap.Pixel_Data_Base_Address : HBI.Halo1Bitmap.Pixel_Data_Base_Address;
            var images = Halo2
                ? HBI.Halo2Bitmap.Bitmaps.ConvertAll(B => new long[] { B.Width, B.Height, B.Pixel_Offset, B.Pixel_Count })
                : HBI.Halo1Bitmap.Bitmaps.ConvertAll(B => new long[] { B.Width, B.Height, B.Pixel_Offset, B.Pixel_Count });
            // Pixel data begins right after the 108-byte header: 80 + 108 + 4 compression bytes =
            // 192 for Halo 2, and 0x60 + 108 = 204 for HaloCE.
            Assert.Equal(Halo2 ? 80 + 108 + 4 : 0x60 + 108, baseAddress);
            Assert.Equal(2, images.Count);
            // Offsets and counts are in bytes: the 4x2 ARGB image holds 4 × 2 × 4 = 32 bytes at 0,
            // so the 2x2 image starts at 32 and holds 16.
            Assert.Equal(new long[] { 4, 2, 0, 32 }, images[0]);
            Assert.Equal(new long[] { 2, 2, 32, 16 }, images[1]);
            Assert.Equal("Compressed, Swizzled", Halo2 ? HBI.Halo2Bitmap.Bitmaps[1].Bitmap_Flags.ToString() : HBI.Halo1Bitmap.Bitmaps[1].Bitmap_Flags.ToString());
        }

        [Fact]
        public void GetImageGivesTheTagsPixelsUncompressedAndDxt()
        {
            string file = Path.Combine(Folder, "pixels.bitmap");
            // DXT1: colour 0 red, colour 1 blue; rows alternate index 0 and index 1.
            var dxt = new TagImage { Width = 4, Height = 4, Format = 14, Pixels = new byte[] { 0x00, 0xF8, 0x1F, 0x00, 0x00, 0x55, 0x00, 0x55 } };
            // Image 0 is 4x2 ARGB and image 1 is the single DXT1 block.
            TagWriter.Write(file, true, TagWriter.Argb(4, 2), dxt);
            var HBI = new HaloBitmapInterface(file, 0);

            Bitmap plain = HBI.GetImage(0, DevILScaleType.None, 0, 0);
            Assert.Equal(new Size(4, 2), plain.Size);
            // TagWriter.Argb makes pixel (3, 1) ARGB (255, 10 × 3, 20 × 1, 7).
            Assert.Equal(Color.FromArgb(255, 30, 20, 7), plain.GetPixel(3, 1));

            Bitmap compressed = HBI.GetImage(1, DevILScaleType.None, 0, 0);
            Assert.Equal(new Size(4, 4), compressed.Size);
            // DevIL's colour expansion may leave a few levels in an empty channel.
            Color red = compressed.GetPixel(2, 0), blue = compressed.GetPixel(2, 1);
            Assert.True(red.R > 240 && red.G < 16 && red.B < 16, red.ToString());
            Assert.True(blue.B > 240 && blue.R < 16 && blue.G < 16, blue.ToString());

            Bitmap fitted = HBI.GetImage(0, DevILScaleType.Fit, 2, 2);
            // Fitting into 2 × 2 keeps the aspect ratio, so the 4x2 image halves to 2x1 rather
            // than stretching to 2x2.
            Assert.Equal(new Size(2, 1), fitted.Size);
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void SaveImageAllNumbersTheImagesAndOverwritesOnlyWhenTold(bool Halo2)
        {
            var HBI = new HaloBitmapInterface(TwoImageTag(Halo2), 0);
            // The dot in the folder name checks that the number goes into the file name, so
            // out_1.png must land beside out.png.
            string dotted = Directory.CreateDirectory(Path.Combine(Folder, "my.folder")).FullName;
            string saveName = Path.Combine(dotted, "out.png");

            // Image 0 is written under the given name and image 1 as out_1.png.
            Assert.True(HBI.SaveImageAll(saveName, false));
            using (var first = new Bitmap(saveName))
                Assert.Equal(Color.FromArgb(255, 30, 20, 7), first.GetPixel(3, 1));
            using (var second = new Bitmap(Path.Combine(dotted, "out_1.png")))
                Assert.Equal(new Size(2, 2), second.Size);

            // Once the files exist, a second save without overwrite returns false; with overwrite
            // it succeeds.
            Assert.False(HBI.SaveImageAll(saveName, false));
            Assert.True(HBI.SaveImageAll(saveName, true));
            Assert.True(HBI.SaveImageSingle(Path.Combine(dotted, "one.tga"), false, 1));
            // A single save of image 1 still gets the _1 suffix.
            Assert.True(File.Exists(Path.Combine(dotted, "one_1.tga")));
            // Exactly three files remain, so overwriting made no extra copies.
            Assert.Equal(new[] { "one_1.tga", "out.png", "out_1.png" }, Array.ConvertAll(Directory.GetFiles(dotted), Path.GetFileName).OrderBy(f => f, StringComparer.Ordinal));

            // A DDS file gets the base image alone: its header's mip map count (offset 28) stays under 2.
            var mipped = TagWriter.Argb(4, 4);
            mipped.Mips = 1;
            // The 2x2 level's 16 bytes follow the 64 bytes of the 4x4 base image, so the tag holds
            // a mip level that the DDS file must leave out.
            mipped.Pixels = mipped.Pixels.Concat(TagWriter.Argb(2, 2).Pixels).ToArray();
            string mipTag = Path.Combine(Folder, "mipped.bitmap"), dds = Path.Combine(Folder, "mipped.dds");
            TagWriter.Write(mipTag, Halo2, mipped);
            Assert.True(new HaloBitmapInterface(mipTag, 0).SaveImageSingle(dds, false, 0));
            Assert.True(BitConverter.ToInt32(File.ReadAllBytes(dds), 28) < 2);
        }

        [Fact]
        public void EachFailureSetsErrorFlagAndIsLogged()
        {
            // Deleting the log first keeps text from earlier runs from satisfying the checks
            // below.
            File.Delete(DebugFile);
            string unknown = Path.Combine(Folder, "unknown.bitmap");
            // These 256 zero bytes carry no tag signature at offset 36.
            File.WriteAllBytes(unknown, new byte[256]);
            string tooShort = Path.Combine(Folder, "short.bitmap");
            TagWriter.Write(tooShort, false);
            // The HaloCE tag with no images is 96 + 108 + 16 = 220 bytes; keeping 150 cuts its
            // 108-byte header off partway.
            File.WriteAllBytes(tooShort, new System.Collections.Generic.List<byte>(File.ReadAllBytes(tooShort)).GetRange(0, 150).ToArray());
            string noImages = Path.Combine(Folder, "empty.bitmap");
            TagWriter.Write(noImages, true);
            // An image count of -1 (FF FF FF FF in either byte order) at 96 bytes into the header.
            string negative1 = Path.Combine(Folder, "negative1.bitmap"), negative2 = Path.Combine(Folder, "negative2.bitmap");
            foreach (string file in new[] { negative1, negative2 }) {
                TagWriter.Write(file, file == negative2, TagWriter.Argb(2, 2));
                byte[] bytes = File.ReadAllBytes(file);
                // The absolute positions are 0x60 + 96 = 192 in the HaloCE file and 80 + 96 = 176
                // in the Halo 2 file.
                for (int i = 0; i < 4; i++) bytes[(file == negative2 ? 80 : 0x60) + 96 + i] = 0xFF;
                File.WriteAllBytes(file, bytes);
            }

            // The missing file is never written, so all six cases, from an absent file to a
            // negative count, must set ErrorFlag.
            foreach (string file in new[] { Path.Combine(Folder, "missing.bitmap"), unknown, tooShort, noImages, negative1, negative2 })
                Assert.True(new HaloBitmapInterface(file, 0).ErrorFlag, file);

            string log = File.ReadAllText(DebugFile);
            Assert.Contains("File does not exist.", log);
            Assert.Contains("Unknown file type.", log);
            Assert.Contains("No bitmaps to extract.", log);
            // Exception entries name the file on one line, then Exception: alone on the next, then
            // the message.
            Assert.Contains("File: " + noImages + Environment.NewLine + "Exception:" + Environment.NewLine + "The bitmap header is invalid", log);
        }
    }
}
