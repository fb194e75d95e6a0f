using System;
using System.Collections.Generic;
using System.IO;

namespace HaloBitmapInterface.Tests
{
    /// <summary>
    /// Writes bitmap tags in the layouts the two parsers read: HaloCE big-endian with "bitm" at 36
    /// and the header at 0x60, Halo2Vista little-endian with "mtib" at 36, the header at 80 and
    /// four compression bytes after it.
    /// </summary>
    public class TagImage
    {
        public int Width, Height, Format, Flags, Mips;
        public byte[] Pixels;
    }

    public static class TagWriter
    {
        public static void Write(string FileName, bool Halo2, params TagImage[] Images)
        {
            var data = new List<byte>();
            Action<long, int> put = (value, size) => {
                for (int i = 0; i < size; i++)
                    data.Add((byte)(value >> (8 * (Halo2 ? i : size - 1 - i))));
            };
            Action<int> pad = n => data.AddRange(new byte[n]);

            int pixelSize = 0;
            foreach (var I in Images) pixelSize += I.Pixels.Length;

            pad(36);
            foreach (char c in Halo2 ? "mtib" : "bitm") data.Add((byte)c);
            pad((Halo2 ? 80 : 0x60) - data.Count);
            put(0, 2); put(0, 2); put(0, 2); put(0, 2);   // type, format, usage, flags
            pad(12 + 4);                                  // three floats and the skipped word
            put(0, 2); put(0, 2); put(0, 4);              // colour plate: width, height, length 0
            pad(16);
            put(pixelSize, 4);
            pad(16 + 8);                                  // skip, blur and alpha bias
            put(0, 2); put(0, 2); put(0, 2); put(0, 2);   // mips, sprite mix, spacing, force format
            put(0, 4); pad(8);                            // no sequences
            put(Images.Length, 4); pad(8);
            if (Halo2) pad(4);
            foreach (var I in Images) data.AddRange(I.Pixels);
            pad(16);
            int offset = 0;
            foreach (var I in Images) {
                foreach (char c in "bitm") data.Add((byte)c);
                put(I.Width, 2); put(I.Height, 2); put(1, 2);
                put(0, 2); put(I.Format, 2); put(I.Flags, 2);   // 2D texture, pixel format, flags
                put(0, 2); put(0, 2); put(I.Mips, 2);     // registration point, mip maps
                pad(2);
                put(offset, 4);
                pad(88);
                offset += I.Pixels.Length;
            }
            File.WriteAllBytes(FileName, data.ToArray());
        }

        /// <summary>
        /// An A8R8G8B8 image whose pixel (x, y) is ARGB (255, 10x, 20y, 7), stored B, G, R, A.
        /// </summary>
        public static TagImage Argb(int Width, int Height)
        {
            var pixels = new byte[Width * Height * 4];
            for (int y = 0; y < Height; y++)
                for (int x = 0; x < Width; x++) {
                    int p = (y * Width + x) * 4;
                    pixels[p] = 7; pixels[p + 1] = (byte)(20 * y); pixels[p + 2] = (byte)(10 * x); pixels[p + 3] = 255;
                }
            return new TagImage { Width = Width, Height = Height, Format = 11, Pixels = pixels };
        }
    }
}
