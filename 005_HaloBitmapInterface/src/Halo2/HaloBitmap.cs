/*
 * Parses a Halo 2 Vista bitmap tag into the same shape as the Halo CE reader: header fields,
 * sequences with sprites, and image entries with their pixel-blob offsets and byte lengths. Load
 * follows the same order of steps, but the header starts at offset 80 and carries four single-byte
 * fields before the blobs. The sequence and image entry classes are nested inside HaloBitmap here,
 * making them separate types from the Halo CE ones despite identical layouts. The caller sets the
 * reader's byte order before Load runs.
 */
using System;
using System.Collections.Generic;

using TagInterfaceV2;

namespace HaloBitmapInterface.Halo2
{
    public class HaloBitmap
    {
        public BitmapType Bitmap_Type;
        public BitmapFormat Bitmap_Format;
        public BitmapUsage Bitmap_Usage;
        public UsageFlags Usage_Flags;
        public float Detail_Fade_Factor;
        public float Sharpen_Amount;
        public float Bump_Height;
        public int Sprite_Count;
        public int ColorPlate_Width;
        public int ColorPlate_Height;
        public long ColorPlate_Data_Length;
        public long ColorPlate_Data_Base_Address;
        public long Pixel_Data_Size;
        public long Pixel_Data_Base_Address;
        public float Blur_Filter_Size;
        public float Alpha_Bias;
        public int MipMap_Count;
        public SpriteMix Sprite_Mix;
        public int Sprite_Spacing;
        public ForceFormat Force_Format;
        public byte Color_Comp_Quality;
        public byte Alpha_Comp_Quality;
        public byte Overlap;
        public ColorSubsampling Color_Subsampling;
        public List<Bitmap_Sequences> Sequences;
        public int Sequences_Count;
        public List<Bitmap_Bitmaps> Bitmaps;
        public int Bitmaps_Count;

        /// <summary>
        /// Reads from absolute positions and returns false on the same conditions as the Halo CE
        /// reader: oversized counts, blobs past the file end, an offset outside the pixel blob, or
        /// no bitmaps.
        /// </summary>
        public bool Load(EndianReader ER)
        {
            // Initialize Dynamic Data
            Sequences = new List<Bitmap_Sequences>();
            Bitmaps = new List<Bitmap_Bitmaps>();

            // The Halo 2 header begins 16 bytes earlier than the Halo CE one at 0x60.
            ER.Position = 80;

            Bitmap_Type = (BitmapType)ER.ReadInt16();
            Bitmap_Format = (BitmapFormat)ER.ReadInt16();
            Bitmap_Usage = (BitmapUsage)ER.ReadInt16();
            Usage_Flags = (UsageFlags)ER.ReadInt16();
            Detail_Fade_Factor = ER.ReadSingle();
            Sharpen_Amount = ER.ReadSingle();
            Bump_Height = ER.ReadSingle();

            ER.Position += 4;

            ColorPlate_Width = ER.ReadUInt16();
            ColorPlate_Height = ER.ReadUInt16();
            ColorPlate_Data_Length = ER.ReadInt32();

            ER.Position += 16;

            Pixel_Data_Size = ER.ReadInt32();

            ER.Position += 16;

            Blur_Filter_Size = ER.ReadSingle();
            Alpha_Bias = ER.ReadSingle();
            MipMap_Count = ER.ReadInt16();
            Sprite_Mix = (SpriteMix)ER.ReadInt16();
            Sprite_Spacing = ER.ReadInt16();
            Force_Format = (ForceFormat)ER.ReadInt16();
            Sequences_Count = ER.ReadInt32();

            // A count larger than the file length cannot be real, so the load stops before
            // creating that many placeholders.
            if(Sequences_Count > ER.Length) return false;

            for(int a = 0; a < Sequences_Count; a++) {
                Sequences.Add(new Bitmap_Sequences());
            }

            ER.Position += 8;

            Bitmaps_Count = ER.ReadInt32();

            if(Bitmaps_Count > ER.Length) return false;

            // Placeholders only; they are filled once the reader has moved past both blobs.
            for(int a = 0; a < Bitmaps_Count; a++) {
                Bitmaps.Add(new Bitmap_Bitmaps());
            }

            ER.Position += 8;

            // These four bytes are the fields the Halo CE layout lacks; reading them leaves the
            // reader at offset 192, where the color-plate blob begins and which is also the
            // minimum file length LoadBitmap accepts.
            Color_Comp_Quality = ER.ReadByte();
            Alpha_Comp_Quality = ER.ReadByte();
            Overlap = ER.ReadByte();
            Color_Subsampling = (ColorSubsampling)ER.ReadByte();

            // Both blob lengths must be non-negative and fit between the current position and the
            // file end, which also keeps the int casts below within the file length.
            if(ColorPlate_Data_Length < 0 || Pixel_Data_Size < 0 || ER.Position + ColorPlate_Data_Length + Pixel_Data_Size > ER.Length) return false;

            ColorPlate_Data_Base_Address = ER.Position;
            ER.Position += (int)ColorPlate_Data_Length;

            Pixel_Data_Base_Address = ER.Position;
            ER.Position += (int)Pixel_Data_Size;

            bool Flag = false;

            // The 16-byte gap before the 64-byte sequence entries exists only when there is at
            // least one sequence.
            if(Sequences_Count > 0) {
                ER.Position += 16;
                for(int a = 0; a < Sequences_Count; a++) {
                    Sequences[a].Load(ER);

                    // Returning here matters because an oversized count leaves the sequence's
                    // Sprites list empty, which the sprite loop would otherwise index into.
                    if(Sequences[a].Sprites_Count > ER.Length) return false;

                    if(Sequences[a].Sprites_Count > 0) Flag = true;
                }
            }

            // If any sequence has sprites, each sequence is preceded by a 16-byte skip and then
            // its 32-byte sprite entries; otherwise this pass reads nothing.
            for(int a = 0; a < Sequences_Count; a++) {

                if(Flag) {
                    ER.Position += 16;

                    for(int b = 0; b < Sequences[a].Sprites_Count; b++) {
                        Sequences[a].Sprites[b].Load(ER);
                    }
                }
            }

            ER.Position += 16;

            // The 1-based number lets the first entry ignore its stored offset; every offset is
            // then checked to lie inside the pixel blob.
            for(int a = 0; a < Bitmaps_Count; a++) {
                Bitmaps[a].Load(ER, (a + 1));
                if(Bitmaps[a].Pixel_Offset < 0 || Bitmaps[a].Pixel_Offset > Pixel_Data_Size) return false;
            }

            // Counts come from the gap to the next offset, with the last image running to the blob
            // end; offsets 0, 1024 and 1536 with Pixel_Data_Size 2048 give 1024, 512 and 512.
            for(int a = 0; a < Bitmaps_Count; a++) {

                if((a + 1) == Bitmaps_Count) {
                    Bitmaps[a].Pixel_Count = (Pixel_Data_Size - Bitmaps[a].Pixel_Offset);
                }
                else {
                    Bitmaps[a].Pixel_Count = (Bitmaps[a + 1].Pixel_Offset - Bitmaps[a].Pixel_Offset);
                }
            }

            // Checked last, so a header with zero or negative Bitmaps_Count is parsed fully but
            // still fails.
            if(Bitmaps_Count <= 0) return false;

            return true;
        }

        /// <summary>
        /// Sequence entry of 64 bytes: name, two 16-bit values, a gap, the sprite count and a
        /// trailing gap.
        /// </summary>
        public class Bitmap_Sequences
        {
            public string Name;
            public int First_Bitmap_Index;
            public int Bitmap_Count;
            public List<Bitmap_Sequences_Sprites> Sprites;
            public int Sprites_Count;

            public void Load(EndianReader ER)
            {
                Name = ER.ReadASCIIString(32);
                First_Bitmap_Index = ER.ReadInt16();
                Bitmap_Count = ER.ReadInt16();

                ER.Position += 16;

                Sprites_Count = ER.ReadInt32();

                // A new list is made on each call, and placeholders are added only when the count
                // does not exceed the file length.
                Sprites = new List<Bitmap_Sequences_Sprites>();
                if(Sprites_Count <= ER.Length) {
                    for(int a = 0; a < Sprites_Count; a++) {
                        Sprites.Add(new Bitmap_Sequences_Sprites());
                    }
                }

                ER.Position += 8;
            }

            /// <summary>
            /// Sprite entry of 32 bytes: a 16-bit index, 6 skipped bytes, then the four edges and
            /// two registration floats.
            /// </summary>
            public class Bitmap_Sequences_Sprites
            {
                public int Bitmap_Index;
                public float Left;
                public float Right;
                public float Top;
                public float Bottom;
                public float Registration_X;
                public float Registration_Y;

                public void Load(EndianReader ER)
                {
                    Bitmap_Index = ER.ReadInt16();

                    ER.Position += 6;

                    Left = ER.ReadSingle();
                    Right = ER.ReadSingle();
                    Top = ER.ReadSingle();
                    Bottom = ER.ReadSingle();
                    Registration_X = ER.ReadSingle();
                    Registration_Y = ER.ReadSingle();
                }
            }
        }

        /// <summary>
        /// Image entry; each Load call consumes 116 bytes.
        /// </summary>
        public class Bitmap_Bitmaps
        {
            [Flags]
            public enum BitmapMoreFlags : short
            {
                None = 0,
                Delete_From_Cache_File = 1,
                Bitmap_Create_Attempted = 2,
                Null = 4
            }

            [Flags]
            public enum BitmapFlags : short
            {
                None = 0,
                Power_Of_Two = 1,
                Compressed = 2,
                Palettized = 4,
                Swizzled = 8,
                Linear = 16,
                V16U16 = 32,
                MIP_Map_Debug_Level = 64,
                Prefer_Stutter = 128
            }

            public string Signature;
            public int Width;
            public int Height;
            public int Depth;
            public BitmapMoreFlags Bitmap_More_Flags;
            public BitmapType_2 Bitmap_Type;
            public BitmapDataFormat Bitmap_Pixel_Format;
            public BitmapFlags Bitmap_Flags;
            public int Registration_X;
            public int Registration_Y;
            public int MipMap_Count;
            public int Low_MipMap_Count;
            public long Pixel_Count;
            public long Pixel_Offset;

            public void Load(EndianReader ER, int BitmNum)
            {
                Signature = ER.ReadASCIIString(4);
                Width = ER.ReadUInt16();
                Height = ER.ReadUInt16();
                Depth = ER.ReadUInt16();
                Bitmap_Type = (BitmapType_2)ER.ReadUInt16();
                Bitmap_Pixel_Format = (BitmapDataFormat)ER.ReadUInt16();
                int b = ER.ReadInt16();
                // Negative raw flags are shifted up by 128 before the cast; -128 becomes 0, None.
                if(b < 0) {
                    b += 128;
                }
                Bitmap_Flags = (BitmapFlags)b;

                Registration_X = ER.ReadUInt16();
                Registration_Y = ER.ReadUInt16();
                MipMap_Count = ER.ReadUInt16();

                ER.Position += 2;

                // Whatever the first entry stores, its offset is treated as 0; the 4-byte field is
                // still skipped so the entry stays 116 bytes.
                if(BitmNum == 1) {
                    Pixel_Offset = 0;
                    ER.Position += 4;
                }
                else {
                    Pixel_Offset = ER.ReadInt32();
                }

                ER.Position += 88;
            }
        }
    }
}
