using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Tao.DevIl;

namespace DevILInterface
{
    /// <summary>
    /// Numbered as the tags' BitmapType_2, which is cast to it.
    /// </summary>
    public enum BitmapType
    {
        Textures_2D = 0,
        Textures_3D = 1,
        CubeMaps = 2,
        White = 3
    }

    /// <summary>
    /// Numbered as the tags' BitmapDataFormat, which is cast to it.
    /// </summary>
    public enum Pixel_Format
    {
        A8 = 0,
        Y8 = 1,
        AY8 = 2,
        A8Y8 = 3,
        R5G6B5 = 6,
        A1R5G5B5 = 8,
        A4R4G4B4 = 9,
        X8R8G8B8 = 10,
        A8R8G8B8 = 11,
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
    /// DevIL's numbers for the image types read from memory.
    /// </summary>
    public enum DevILImageFormat
    {
        DDS = 0x0437
    }

    /// <summary>
    /// None keeps the image's own size; Fit scales it to fit the given size, keeping its shape.
    /// </summary>
    public enum DevILScaleType
    {
        None,
        Fit
    }

    /// <summary>
    /// ILU's numbers for its scaling filters.
    /// </summary>
    public enum DevILScaleFilter
    {
        BELL = 0x2606
    }

    public class DevILInterface
    {
        private static bool Initialized = false;

        // DDS header flags and pixel format flags.
        private const int DDSD_CAPS = 0x1, DDSD_HEIGHT = 0x2, DDSD_WIDTH = 0x4, DDSD_PITCH = 0x8;
        private const int DDSD_PIXELFORMAT = 0x1000, DDSD_MIPMAPCOUNT = 0x20000, DDSD_LINEARSIZE = 0x80000, DDSD_DEPTH = 0x800000;
        private const int DDPF_ALPHAPIXELS = 0x1, DDPF_ALPHA = 0x2, DDPF_FOURCC = 0x4, DDPF_RGB = 0x40, DDPF_LUMINANCE = 0x20000, DDPF_BUMPDUDV = 0x80000;
        private const int DDSCAPS_COMPLEX = 0x8, DDSCAPS_TEXTURE = 0x1000, DDSCAPS_MIPMAP = 0x400000;
        private const int DDSCAPS2_CUBEMAP_ALLFACES = 0xFE00, DDSCAPS2_VOLUME = 0x200000;

        /// <summary>
        /// Wraps raw pixel data in a DDS file: the "DDS " magic, the 124-byte header that states
        /// the size, image type and pixel layout, then the data as given.
        /// </summary>
        public byte[] DDSBuilder(byte[] raw, int height, int width, int depth, BitmapType type, Pixel_Format format, int mipMapCount, bool useMips)
        {
            int flags = 0, fourCC = 0, bits = 0, r = 0, g = 0, b = 0, a = 0;
            int blockSize = 0;
            switch(format) {
                case Pixel_Format.DXT1: flags = DDPF_FOURCC; fourCC = 0x31545844; blockSize = 8; break;
                case Pixel_Format.DXT3: flags = DDPF_FOURCC; fourCC = 0x33545844; blockSize = 16; break;
                case Pixel_Format.DXT5: flags = DDPF_FOURCC; fourCC = 0x35545844; blockSize = 16; break;
                case Pixel_Format.A8: flags = DDPF_ALPHA; bits = 8; a = 0xFF; break;
                // Without their palettes, the palettized formats show their indices as grey levels.
                case Pixel_Format.Y8: case Pixel_Format.AY8: case Pixel_Format.P8: case Pixel_Format.P8Bump:
                    flags = DDPF_LUMINANCE; bits = 8; r = 0xFF; break;
                case Pixel_Format.A8Y8: flags = DDPF_LUMINANCE | DDPF_ALPHAPIXELS; bits = 16; r = 0xFF; a = 0xFF00; break;
                case Pixel_Format.R5G6B5: flags = DDPF_RGB; bits = 16; r = 0xF800; g = 0x07E0; b = 0x001F; break;
                case Pixel_Format.A1R5G5B5: flags = DDPF_RGB | DDPF_ALPHAPIXELS; bits = 16; r = 0x7C00; g = 0x03E0; b = 0x001F; a = 0x8000; break;
                case Pixel_Format.A4R4G4B4: flags = DDPF_RGB | DDPF_ALPHAPIXELS; bits = 16; r = 0x0F00; g = 0x00F0; b = 0x000F; a = 0xF000; break;
                case Pixel_Format.X8R8G8B8: flags = DDPF_RGB; bits = 32; r = 0xFF0000; g = 0xFF00; b = 0xFF; break;
                case Pixel_Format.A8R8G8B8: flags = DDPF_RGB | DDPF_ALPHAPIXELS; bits = 32; r = 0xFF0000; g = 0xFF00; b = 0xFF; a = unchecked((int)0xFF000000); break;
                case Pixel_Format.G8B8: flags = DDPF_RGB; bits = 16; g = 0xFF00; b = 0xFF; break;
                case Pixel_Format.V8U8: flags = DDPF_BUMPDUDV; bits = 16; r = 0xFF; g = 0xFF00; break;
                case Pixel_Format.ARGBFP32: flags = DDPF_FOURCC; fourCC = 116; bits = 128; break;
                case Pixel_Format.RGBFP16: flags = DDPF_FOURCC; fourCC = 113; bits = 64; break;
                default: throw new NotSupportedException("DDS cannot state the pixel format " + format + ".");
            }

            int headerFlags = DDSD_CAPS | DDSD_HEIGHT | DDSD_WIDTH | DDSD_PIXELFORMAT;
            int caps = DDSCAPS_TEXTURE, caps2 = 0;
            int pitch;
            if(blockSize > 0) {
                headerFlags |= DDSD_LINEARSIZE;
                pitch = Math.Max(1, (width + 3) / 4) * Math.Max(1, (height + 3) / 4) * blockSize;
            }
            else {
                headerFlags |= DDSD_PITCH;
                pitch = (width * bits + 7) / 8;
            }
            int levels = (useMips && mipMapCount > 0) ? mipMapCount + 1 : 1;
            if(levels > 1) {
                headerFlags |= DDSD_MIPMAPCOUNT;
                caps |= DDSCAPS_COMPLEX | DDSCAPS_MIPMAP;
            }
            if(type == BitmapType.Textures_3D) {
                headerFlags |= DDSD_DEPTH;
                caps |= DDSCAPS_COMPLEX;
                caps2 = DDSCAPS2_VOLUME;
            }
            else if(type == BitmapType.CubeMaps) {
                caps |= DDSCAPS_COMPLEX;
                caps2 = DDSCAPS2_CUBEMAP_ALLFACES;
            }

            MemoryStream ms = new MemoryStream(128 + raw.Length);
            BinaryWriter bw = new BinaryWriter(ms);
            bw.Write(0x20534444); // "DDS "
            bw.Write(124);
            bw.Write(headerFlags);
            bw.Write(height);
            bw.Write(width);
            bw.Write(pitch);
            bw.Write(type == BitmapType.Textures_3D ? depth : 0);
            bw.Write(levels);
            bw.Write(new byte[44]);
            bw.Write(32);
            bw.Write(flags);
            bw.Write(fourCC);
            bw.Write(bits);
            bw.Write(r);
            bw.Write(g);
            bw.Write(b);
            bw.Write(a);
            bw.Write(caps);
            bw.Write(caps2);
            bw.Write(new byte[12]);
            bw.Write(raw);
            bw.Flush();
            return ms.ToArray();
        }

        /// <summary>
        /// Decodes an image with DevIL, scales it with ILU as Scale_Type says, and returns its
        /// pixels as a 32-bit bitmap.
        /// </summary>
        public Bitmap DevILLoad(byte[] Data, DevILImageFormat Format, DevILScaleType Scale_Type, DevILScaleFilter Filter, int Width, int Height)
        {
            int image = LoadNewImage(Data, Format);
            try {
                Il.ilConvertImage(Il.IL_BGRA, Il.IL_UNSIGNED_BYTE);

                int w = Il.ilGetInteger(Il.IL_IMAGE_WIDTH);
                int h = Il.ilGetInteger(Il.IL_IMAGE_HEIGHT);
                if(Scale_Type == DevILScaleType.Fit && Width > 0 && Height > 0) {
                    double scale = Math.Min((double)Width / w, (double)Height / h);
                    w = Math.Max(1, (int)(w * scale));
                    h = Math.Max(1, (int)(h * scale));
                    Ilu.iluImageParameter(Ilu.ILU_FILTER, (int)Filter);
                    Ilu.iluScale(w, h, 1);
                }

                Bitmap result = new Bitmap(w, h, PixelFormat.Format32bppArgb);
                BitmapData bits = result.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                Il.ilCopyPixels(0, 0, 0, w, h, 1, Il.IL_BGRA, Il.IL_UNSIGNED_BYTE, bits.Scan0);
                result.UnlockBits(bits);
                return result;
            }
            finally {
                Il.ilDeleteImages(1, ref image);
            }
        }

        /// <summary>
        /// Writes the image to FileName in the format its extension names. An existing file is
        /// replaced only when OverWrite is set; otherwise the save fails with an exception.
        /// </summary>
        public void SaveBitmap(string FileName, byte[] Data, DevILImageFormat Format, bool OverWrite)
        {
            // DevIL takes the path as it is, so the code's backslashes become this system's separator.
            FileName = FileName.Replace('\\', Path.DirectorySeparatorChar);
            if(File.Exists(FileName) && !OverWrite) throw new IOException("The file " + FileName + " already exists.");
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(FileName)));

            int image = LoadNewImage(Data, Format);
            try {
                if(!Il.ilSaveImage(FileName)) throw new Exception("DevIL could not save " + FileName + " (error 0x" + Il.ilGetError().ToString("X") + ").");
            }
            finally {
                Il.ilDeleteImages(1, ref image);
            }
        }

        /// <summary>
        /// Decodes Data into a new DevIL image and binds it; the caller deletes it.
        /// </summary>
        private static int LoadNewImage(byte[] Data, DevILImageFormat Format)
        {
            if(!Initialized) {
                Il.ilInit();
                Ilu.iluInit();
                // Rows are kept top first, as System.Drawing stores them.
                Il.ilEnable(Il.IL_ORIGIN_SET);
                Il.ilOriginFunc(Il.IL_ORIGIN_UPPER_LEFT);
                // SaveBitmap decides about existing files itself.
                Il.ilEnable(Il.IL_FILE_OVERWRITE);
                Initialized = true;
            }
            int image;
            Il.ilGenImages(1, out image);
            Il.ilBindImage(image);
            if(!Il.ilLoadL((int)Format, Data, Data.Length)) {
                int error = Il.ilGetError();
                Il.ilDeleteImages(1, ref image);
                throw new Exception("DevIL could not read the image (error 0x" + error.ToString("X") + ").");
            }
            return image;
        }
    }
}
