/*
 * Named integer codes for bitmap settings: format, usage, flags, sprite mixing, forced format,
 * type, pixel data format and color subsampling. Every enum except ColorSubsampling is backed by a
 * 16-bit short. All values are explicit, so casting a stored number yields the matching member,
 * while a number with no member still casts without error.
 */
using System;

namespace HaloBitmapInterface.Halo2
{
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
        Vector_Map = 5,
        Height_Map_BLUE_255 = 6,
        embm = 7,
        Height_Map_A8L8 = 8,
        Height_Map_G8B8 = 9,
        Height_Map_G8B8_Alpha = 10
    }

    /// <summary>
    /// Each member is a single bit, so members combine with bitwise OR; for example
    /// Enable_Diff_Dith | Convert_To_Signed is 1 + 1024 = 1025, and None (0) means no bit is set.
    /// </summary>
    [Flags]
    public enum UsageFlags : short
    {
        None = 0,
        Enable_Diff_Dith = 1,
        Disable_Height_Comp = (1 << 1),
        Uniform_Sprite_Sequences = (1 << 2),
        Filthy_Sprite_Bug_Fix = (1 << 3),
        Use_Sharp_Bump_Filter = (1 << 4),
        UNUSED = (1 << 5),
        Use_Clamped_Mirrored_Bump_Filter = (1 << 6),
        Invert_Detail_Fade = (1 << 7),
        Swap_X_Y_Vector_Components = (1 << 8),
        Convert_From_Signed = (1 << 9),
        Convert_To_Signed = (1 << 10),
        Import_MipMap_Chains = (1 << 11),
        Intentionally_True_Color = (1 << 12)
    }

    public enum SpriteMix : short
    {
        Blend = 0,
        Multiply = 1,
        DoubleMultiply = 2
    }

    public enum ForceFormat : short
    {
        Default = 0,
        Force_G8B8 = 1,
        Force_DXT1 = 2,
        Force_DXT3 = 3,
        Force_DXT5 = 4,
        Force_ALPHA_LUMINANCE8 = 5,
        Force_A4R4G4B4 = 6
    }

    /// <summary>
    /// Codes 0 to 2 match BitmapType, but code 3 means White here and Sprites there, so a raw 3
    /// must be cast to the intended enum.
    /// </summary>
    public enum BitmapType_2 : short
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        White = 3
    }

    public enum BitmapType : short
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        Sprites = 3,
        Interface_Bitmaps = 4
    }

    /// <summary>
    /// Codes run from 0 to 23 with no gaps; the Unused members fill codes 4, 5, 7, 12 and 13.
    /// </summary>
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
        P8Bump = 17,
        P8 = 18,
        ARGBFP32 = 19,
        RGBFP32 = 20,
        RGBFP16 = 21,
        V8U8 = 22,
        G8B8 = 23
    }

    /// <summary>
    /// Backed by a byte rather than a short, so each value occupies one byte.
    /// </summary>
    public enum ColorSubsampling : byte
    {
        _4_0_0 = 0,
        _4_2_0 = 1,
        _4_2_2 = 2,
        _4_4_4 = 3
    }
}
