/*
 * Parses a Halo CE bitmap tag from an EndianReader into header fields, a list of sequences with
 * their sprites, and a list of per-image entries. HaloBitmap.Load drives the whole read. It reads
 * the fixed header at 0x60 and creates empty sequence and bitmap objects from the two counts. It
 * then records where the color-plate and pixel blobs sit and calls each child's Load in file
 * order, so every call starts where the previous one stopped. Each image's byte length inside the
 * pixel blob is then derived from neighbouring offsets, and Load returns false when a count or
 * size cannot fit the file or no bitmap is present.
 */
using System;
using System.Collections.Generic;

using TagInterfaceV2;

namespace HaloBitmapInterface.Halo1
{
    public class HaloBitmap
    {
        public BitmapType Bitmap_Type = BitmapType.Unknown;
        public BitmapFormat Bitmap_Format = BitmapFormat.Color_8_Bit;
        public BitmapUsage Bitmap_Usage = BitmapUsage.Alpha_Blend;
        public UsageFlags Usage_Flags = UsageFlags.None;
        public float Detail_Fade_Factor = 0;
        public float Sharpen_Amount = 0;
        public float Bump_Height = 0;
        public int Sprite_Count = 0;
        public int ColorPlate_Width = 0;
        public int ColorPlate_Height = 0;
        public long ColorPlate_Data_Length = 0;
        public long ColorPlate_Data_Base_Address = 0;
        public long Pixel_Data_Size = 0;
        /// <summary>
        /// Both base addresses are absolute reader positions filled in by Load; an image's bytes
        /// start at Pixel_Data_Base_Address plus its Pixel_Offset.
        /// </summary>
        public long Pixel_Data_Base_Address = 0;
        public float Blur_Filter_Size = 0;
        public float Alpha_Bias = 0;
        public int MipMap_Count = 0;
        public SpriteMix Sprite_Mix = SpriteMix.Zero;
        public int Sprite_Spacing = 0;
        public ForceFormat Force_Format = ForceFormat.None;
        public int Sequences_Count = 0;
        public List<Bitmap_Sequences> Sequences;
        public int Bitmaps_Count = 0;
        public List<Bitmap_Bitmaps> Bitmaps;

        /// <summary>
        /// Positions are absolute, and the caller must set the reader's byte order before calling.
        /// </summary>
        public bool Load(EndianReader ER)
        {
            // Initialize Dynamic Data
            Sequences = new List<Bitmap_Sequences>();
            Bitmaps = new List<Bitmap_Bitmaps>();

            // Halo 1's bitmap data starts at position 0x60 in the tag
            ER.Position = 0x60;

            Bitmap_Type = (BitmapType)ER.ReadInt16();
            Bitmap_Format = (BitmapFormat)ER.ReadInt16();
            Bitmap_Usage = (BitmapUsage)ER.ReadInt16();
            Usage_Flags = (UsageFlags)ER.ReadInt16();
            Detail_Fade_Factor = ER.ReadSingle();
            Sharpen_Amount = ER.ReadSingle();
            Bump_Height = ER.ReadSingle();

            ER.Position += 4;

            // ReadUInt16 results are stored in int, so widths and heights range from 0 to 65535
            // with no sign.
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

            // Bounding the count by the file length stops a corrupt count from allocating a huge
            // number of empty objects; a negative count just makes the loop below do nothing.
            if(Sequences_Count > ER.Length) return false;

            // Only empty placeholders are created here; their contents are read after the blobs
            // have been skipped, because the entries lie past them in the tag.
            for(int a = 0; a < Sequences_Count; a++) {
                Sequences.Add(new Bitmap_Sequences());
            }

            ER.Position += 8;

            Bitmaps_Count = ER.ReadInt32();

            if(Bitmaps_Count > ER.Length) return false;

            for(int a = 0; a < Bitmaps_Count; a++) {
                Bitmaps.Add(new Bitmap_Bitmaps());
            }

            // After this skip the reader is 108 bytes past 0x60, at offset 204, where the
            // color-plate blob begins.
            ER.Position += 8;

            // Both blobs must lie wholly inside the file before their addresses are taken; for
            // example, at position 204 with lengths 0 and 5000 the file must be at least 5204
            // bytes long.
            if(ColorPlate_Data_Length < 0 || Pixel_Data_Size < 0 || ER.Position + ColorPlate_Data_Length + Pixel_Data_Size > ER.Length) return false;

            // The blobs are not read here, only located and stepped over; the image methods in
            // HaloBitmapInterface read them later by address.
            ColorPlate_Data_Base_Address = ER.Position;
            ER.Position += (int)ColorPlate_Data_Length;

            Pixel_Data_Base_Address = ER.Position;
            ER.Position += (int)Pixel_Data_Size;

            // Set when any sequence has at least one sprite; it decides whether the sprite pass
            // below reads anything.
            bool Flag = false;

            // The 16-byte gap before the sequence entries is skipped only when at least one
            // sequence exists; each entry consumes 64 bytes.
            if(Sequences_Count > 0) {
                ER.Position += 16;
                for(int a = 0; a < Sequences_Count; a++) {
                    Sequences[a].Load(ER);

                    // Bitmap_Sequences.Load leaves Sprites empty when the count exceeds the file
                    // length, so returning here keeps the sprite loop from indexing past that
                    // empty list.
                    if(Sequences[a].Sprites_Count > ER.Length) return false;

                    if(Sequences[a].Sprites_Count > 0) Flag = true;
                }
            }   
         
            // When any sequence has sprites, every sequence, even one with none, gets a 16-byte
            // skip before its 32-byte sprite entries; when none has sprites, nothing is skipped.
            for(int a = 0; a < Sequences_Count; a++) {

                if(Flag) {
                    ER.Position += 16;

                    for(int b = 0; b < Sequences[a].Sprites_Count; b++) {
                        Sequences[a].Sprites[b].Load(ER);
                    }
                }
            }

            ER.Position += 16;

            // Entries get a 1-based number so the first can be handled apart, and each offset must
            // lie within the pixel blob, 0 through Pixel_Data_Size inclusive.
            for(int a = 0; a < Bitmaps_Count; a++) {
                Bitmaps[a].Load(ER, (a + 1));
                if(Bitmaps[a].Pixel_Offset < 0 || Bitmaps[a].Pixel_Offset > Pixel_Data_Size) return false;
            }

            // Each count is the distance to the next entry's offset, and the last runs to the
            // blob's end; offsets 0 and 4096 with Pixel_Data_Size 5000 give counts 4096 and 904.
            for(int a = 0; a < Bitmaps_Count; a++) {

                if((a + 1) == Bitmaps_Count) {
                    Bitmaps[a].Pixel_Count = (Pixel_Data_Size - Bitmaps[a].Pixel_Offset);
                }
                else {
                    Bitmaps[a].Pixel_Count = (Bitmaps[a + 1].Pixel_Offset - Bitmaps[a].Pixel_Offset);
                }
            }

            // This test comes after parsing, so a tag with no bitmaps still has its header and
            // sequences read yet reports failure.
            if(Bitmaps_Count <= 0) return false;

            return true;
        }
    }

    /// <summary>
    /// One sequence entry; its Load consumes 64 bytes: a 32-byte name, two 16-bit values, a 16-byte
    /// gap, the sprite count and an 8-byte gap.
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

            // Sprites is replaced on every call; placeholders are added only when the count fits
            // the file length, and HaloBitmap.Load fills them later.
            Sprites = new List<Bitmap_Sequences_Sprites>();
            if(Sprites_Count <= ER.Length) {
                for(int a = 0; a < Sprites_Count; a++) {
                    Sprites.Add(new Bitmap_Sequences_Sprites());
                }
            }

            ER.Position += 8;
        }

        /// <summary>
        /// One sprite entry; its Load consumes 32 bytes: a 16-bit index, a 6-byte gap and six
        /// floats.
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
    /// One image entry; its Load consumes 116 bytes, so successive calls walk the entry array in
    /// order.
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
            // A negative raw value is raised by 128 before the cast; for example, -120 becomes 8,
            // which is Swizzled.
            if(b < 0) {
              b += 128;  
            }
            Bitmap_Flags = (BitmapFlags)b;

            Registration_X = ER.ReadUInt16();
            Registration_Y = ER.ReadUInt16();
            MipMap_Count = ER.ReadUInt16();

            ER.Position += 2;

            // The first entry's stored offset is skipped and taken as 0, so the first image starts
            // at Pixel_Data_Base_Address; both branches advance the reader 4 bytes.
            if(BitmNum == 1) {   
                Pixel_Offset = 0;
                ER.Position += 4;
            }
            else {
                Pixel_Offset = ER.ReadInt32();
            }

            // The remaining 88 bytes of the entry are not stored.
            ER.Position += 88;
        }
    }

    /// <summary>
    /// These enums are cast straight from 16-bit tag fields, so a number with no named member still
    /// casts without error and keeps its raw value.
    /// </summary>
    public enum BitmapType : short
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        Sprites = 3,
        Interface_Bitmaps = 4,
        Unknown = 5
    }

    public enum BitmapFormat : short
    {
        Compressed_Color_Key_Transparency = 0,
        Compressed_Explicit_Alpha = 1,
        Compressed_Interpolated_Alpha = 2,
        Colour_16bit = 3,
        Colour_32bit = 4,
        Monochrome = 5,
        Color_8_Bit = 6
    }

    public enum BitmapUsage : short
    {
        Alpha_Blend = 0,
        Default = 1,
        Height_Map = 2,
        Detail_Map = 3,
        Light_Map = 4,
        Vector_Map = 5
    }

    [System.Flags]
    public enum UsageFlags : short
    {
        None = 0,
        Enable_Diff_Dith = 1,
        Disable_Height_Comp = (1 << 1),
        Uniform_Sprite_Sequences = (1 << 2),
        Filthy_Sprite_Bug_Fix = (1 << 3)
    }

    public enum SpriteSize : short
    {
        Size_32_32 = 0,
        Size_64_64 = 1,
        Size_128_128 = 2,
        Size_256_256 = 3,
        Size_512_512 = 4
    }

    public enum SpriteMix : short
    {
        Blend = 0,
        Multiply = 1,
        DoubleMultiply = 2,
        Zero = 3
    }

    public enum ForceFormat : short
    {
        None = 0
    }

    /// <summary>
    /// These values are cast by number to DevILInterface.BitmapType when an image is built into DDS
    /// data.
    /// </summary>
    public enum BitmapType_2 : short
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        White = 3
    }

    public enum BitmapDataFormat : short
    {
        A8 = 0,
        Y8 = 1,
        AY8 = 2,
        A8Y8 = 3,
        Unused1 = 4,
        Unused2 = 5,
        R5G6B5 = 6,
        Unused3 = 7,
        A1R5G5B5 = 8,
        A4R4G4B4 = 9,
        X8R8G8B8 = 10,
        A8R8G8B8 = 11,
        Unused4 = 12,
        Unused5 = 13,
        DXT1 = 14,
        DXT3 = 15,
        DXT5 = 16,
        P8Bump = 17
    }
}
