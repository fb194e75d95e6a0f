using System.Collections.Generic;
using TagInterfaceV2;

namespace HaloBitmapInterface.Halo1
{
    /// <summary>
    /// Parses a texture tag from an EndianReader. Fixed-size fields come first, then the color
    /// plate and pixel data, then the sequence, sprite and bitmap records in that order.
    /// </summary>
    public class HaloBitmap
    {
        public BitmapType Bitmap_Type = new BitmapType();
        public BitmapFormat Bitmap_Format = new BitmapFormat();
        public BitmapUsage Bitmap_Usage = new BitmapUsage();
        public UsageFlags Usage_Flags = new UsageFlags();

        public float Detail_Fade_Factor;
        public float Sharpen_Amount;
        public float Bump_Height;

        public SpriteSize Sprite_Size = new SpriteSize();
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

        public SpriteMix Sprite_Mix = new SpriteMix();
        public int Sprite_Spacing;

        public int Force_Format;

        public List<Bitmap_Sequences> Sequences;
        public int Sequences_Count;

        public List<Bitmap_Bitmaps> Bitmaps;
        public int Bitmaps_Count;

        public bool Load(EndianReader ER)
        {
            Sequences = new List<Bitmap_Sequences>();
            Bitmaps = new List<Bitmap_Bitmaps>();
            // The header fields start at offset 64. Every later position follows from this offset
            // and the skips below, so any change in field size shifts all reads after it.
            ER.Position = 64;
            Bitmap_Type = (BitmapType)ER.ReadInt16();
            Bitmap_Format = (BitmapFormat)ER.ReadInt16();
            Bitmap_Usage = (BitmapUsage)ER.ReadInt16();
            Usage_Flags = (UsageFlags)ER.ReadInt16();

            Detail_Fade_Factor = ER.ReadSingle();
            Sharpen_Amount = ER.ReadSingle();
            Bump_Height = ER.ReadSingle();

            // Floats are read as raw bytes and then swapped, but the short and int fields are not.
            // Changing the byte order of one group without the other breaks the values.
            ByteSwap.SwapFloat(ref Detail_Fade_Factor);
            ByteSwap.SwapFloat(ref Sharpen_Amount);
            ByteSwap.SwapFloat(ref Bump_Height);

            Sprite_Size = (SpriteSize)ER.ReadInt16();
            Sprite_Count = ER.ReadInt16();

            ColorPlate_Width = ER.ReadUInt16();
            ColorPlate_Height = ER.ReadUInt16();
            ColorPlate_Data_Length = ER.ReadInt32();

            ER.Position += 16;

            Pixel_Data_Size = ER.ReadInt32();

            ER.Position += 16;

            Blur_Filter_Size = ER.ReadSingle();
            Alpha_Bias = ER.ReadSingle();
            MipMap_Count = ER.ReadInt16();

            ByteSwap.SwapFloat(ref Blur_Filter_Size);
            ByteSwap.SwapFloat(ref Alpha_Bias);

            Sprite_Mix = (SpriteMix)ER.ReadInt16();
            Sprite_Spacing = ER.ReadInt16();
            ER.Position += 2;

            Sequences_Count = ER.ReadInt32();
            // Only empty entries are created here. Their data comes after the color plate and
            // pixel data, so they are filled in later.
            for (int i = 0; i < Sequences_Count; i++)
                Sequences.Add(new Bitmap_Sequences());
            ER.Position += 8;

            Bitmaps_Count = ER.ReadInt32();
            for (int i = 0; i < Bitmaps_Count; i++)
                Bitmaps.Add(new Bitmap_Bitmaps());
            ER.Position += 8;

            // The color plate and the pixel data sit right after the header. Their start positions
            // are recorded and then skipped by the lengths read above.
            ColorPlate_Data_Base_Address = ER.Position;
            ER.Position += (int)ColorPlate_Data_Length;
            Pixel_Data_Base_Address = ER.Position;
            // A length above int.MaxValue overflows in the cast and moves the position backwards.
            ER.Position += (int)Pixel_Data_Size;

            // All sequence headers are read before any sprites, so every sprite record for every
            // sequence follows the whole sequence block.
            for (int i = 0; i < Sequences_Count; i++)
                Sequences[i].Load(ER);

            for (int i = 0; i < Sequences_Count; i++)
                for (int j = 0; j < Sequences[i].Sprites_Count; j++)
                    Sequences[i].Sprites[j].Load(ER);

            // The index is passed as 1-based, so the first bitmap gets a zero pixel offset.
            for (int i = 0; i < Bitmaps_Count; i++)
                Bitmaps[i].Load(ER, i + 1);

            // Each bitmap's byte count is the gap to the next bitmap's offset, and the last one
            // runs to the end of the pixel data. For example, offsets 0, 4096 and 5120 with a size
            // of 6144 give 4096, 1024 and 1024. This assumes the offsets are in ascending order.
            for (int i = 0; i < Bitmaps_Count; i++)
            {
                if (i + 1 == Bitmaps_Count)
                    Bitmaps[i].Pixel_Count = Pixel_Data_Size - Bitmaps[i].Pixel_Offset;
                else
                    Bitmaps[i].Pixel_Count = Bitmaps[i + 1].Pixel_Offset - Bitmaps[i].Pixel_Offset;
            }

            return true;
        }

        public class Bitmap_Sequences
        {
            public string Name;
            public int First_Bitmap_Index;
            public int Bitmap_Count;

            public List<Bitmap_Sequences_Sprites> Sprites;
            public int Sprites_Count;

            public void Load(EndianReader ER)
            {
                // The sequence record has a fixed size. It holds a 32-byte name, two shorts, 16
                // skipped bytes, a sprite count and 8 more skipped bytes.
                Name = ER.ReadASCIIString(32);
                First_Bitmap_Index = ER.ReadInt16();
                Bitmap_Count = ER.ReadInt16();
                ER.Position += 16;

                // A negative count gives no sprites and no error.
                Sprites_Count = ER.ReadInt32();
                Sprites = new List<Bitmap_Sequences_Sprites>();
                for (int i = 0; i < Sprites_Count; i++)
                    Sprites.Add(new Bitmap_Sequences_Sprites());
                ER.Position += 8;
            }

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
                    // The sprite record is 32 bytes. It holds a short index, 6 padding bytes and
                    // six swapped floats.
                    Bitmap_Index = ER.ReadInt16();
                    ER.Position += 6;

                    Left = ER.ReadSingle();
                    Right = ER.ReadSingle();
                    Top = ER.ReadSingle();
                    Bottom = ER.ReadSingle();
                    Registration_X = ER.ReadSingle();
                    Registration_Y = ER.ReadSingle();

                    ByteSwap.SwapFloat(ref Left);
                    ByteSwap.SwapFloat(ref Right);
                    ByteSwap.SwapFloat(ref Top);
                    ByteSwap.SwapFloat(ref Bottom);
                    ByteSwap.SwapFloat(ref Registration_X);
                    ByteSwap.SwapFloat(ref Registration_Y);
                }
            }
        }

        public class Bitmap_Bitmaps
        {
            public string Signature;

            public int Width;
            public int Height;
            public int Depth;
            public BitmapType_2 Bitmap_Type = new BitmapType_2();
            public BitmapDataFormat Bitmap_Pixel_Format = new BitmapDataFormat();
            public BitmapFlags Bitmap_Flags;
            public int Registration_X;
            public int Registration_Y;
            public int MipMap_Count;
            public long Pixel_Count;
            public long Pixel_Offset;
            /// <summary>
            /// BitmNum is 1-based. For the first bitmap the stored offset is skipped and taken as
            /// 0, so the pixel count for that bitmap is measured from the start of the pixel data.
            /// </summary>
            public void Load(EndianReader ER, int BitmNum)
            {
                Signature = ER.ReadASCIIString(4);
                Width = ER.ReadUInt16();
                Height = ER.ReadUInt16();
                Depth = ER.ReadUInt16();
                Bitmap_Type = (BitmapType_2)(ushort)ER.ReadUInt16();
                Bitmap_Pixel_Format = (BitmapDataFormat)(ushort)ER.ReadUInt16();
                // A negative value, meaning the top bit is set, gets 128 added before the cast, so
                // the result is still a negative short.
                int ConTyp = ER.ReadInt16();
                if (ConTyp < 0)
                    ConTyp += 128;
                Bitmap_Flags = (BitmapFlags)(ushort)ConTyp;
                Registration_X = ER.ReadUInt16();
                Registration_Y = ER.ReadUInt16();
                MipMap_Count = ER.ReadUInt16();
                ER.Position += 2;

                if (BitmNum == 1)
                {
                    Pixel_Offset = 0;
                    ER.Position += 4;
                }
                else
                    Pixel_Offset = ER.ReadInt32();

                // Each bitmap record is 48 bytes: 4 for the signature, 20 for the fields, 4 for
                // the offset and 20 skipped here.
                ER.Position += 20; //Skip rest 
            }

            /// <summary>
            /// These bits match the flags word in each bitmap record. Bits that are not listed are
            /// still kept in the value.
            /// </summary>
            [System.Flags]
            public enum BitmapFlags : short
            {
                None = 0,
                Power_Of_Two = (1 << 0),
                Compressed = (1 << 1),
                Palettized = (1 << 2),
                Swizzled = (1 << 3),
                Linear = (1 << 4),
                V16U16 = (1 << 5)
            }
        }
    }

    /// <summary>
    /// The values of the enums below are cast directly from the shorts in the file, so their
    /// numbers must match the format and must not be renumbered.
    /// </summary>
    public enum BitmapType : short
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        Sprites = 3,
        Interface_Bitmaps = 4
    }

    public enum BitmapFormat : short
    {
        Compressed_Color_Key_Transparency = 0,
        Compressed_Explicit_Alpha = 1,
        Compressed_Interpolated_Alpha = 2,
        Colour_16bit = 3,
        Colour_32bit = 4,
        Monochrome = 5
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
        DoubleMultiply = 2
    }

    public enum BitmapType_2 : short
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        White = 3
    }

    public enum BitmapDataFormat : short
    {
        /// <summary>
        /// The gaps named Unused keep the later members at their numbers in the file.
        /// </summary>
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
