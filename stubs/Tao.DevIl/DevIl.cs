// Stand-in for the Tao.DevIl binding: declares only the DevIL and ILU functions DevILInterface
// calls. DevIL.dll and ILU.dll beside the program are links to Debian's libIL.so.1 and
// libILU.so.1, which do the work.
using System;
using System.Runtime.InteropServices;

namespace Tao.DevIl
{
    public static class Il
    {
        private const string DevIlNativeLibrary = "DevIL.dll";

        public const int IL_BGRA = 0x80E1;
        public const int IL_UNSIGNED_BYTE = 0x1401;
        public const int IL_ORIGIN_SET = 0x0600;
        public const int IL_ORIGIN_UPPER_LEFT = 0x0602;
        public const int IL_FILE_OVERWRITE = 0x0620;
        public const int IL_IMAGE_WIDTH = 0x0DE4;
        public const int IL_IMAGE_HEIGHT = 0x0DE5;

        [DllImport(DevIlNativeLibrary)] public static extern void ilInit();
        [DllImport(DevIlNativeLibrary)] public static extern void ilGenImages(int num, out int image);
        [DllImport(DevIlNativeLibrary)] public static extern void ilBindImage(int image);
        [DllImport(DevIlNativeLibrary)] public static extern void ilDeleteImages(int num, ref int image);
        [DllImport(DevIlNativeLibrary)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilLoadL(int type, byte[] lump, int size);
        [DllImport(DevIlNativeLibrary)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilConvertImage(int destFormat, int destType);
        [DllImport(DevIlNativeLibrary)] public static extern int ilCopyPixels(int xOff, int yOff, int zOff, int width, int height, int depth, int format, int type, IntPtr data);
        [DllImport(DevIlNativeLibrary)] public static extern int ilGetInteger(int mode);
        [DllImport(DevIlNativeLibrary)] public static extern int ilGetError();
        [DllImport(DevIlNativeLibrary)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilEnable(int mode);
        [DllImport(DevIlNativeLibrary)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilDisable(int mode);
        [DllImport(DevIlNativeLibrary)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilOriginFunc(int mode);
        [DllImport(DevIlNativeLibrary, CharSet = CharSet.Ansi)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool ilSaveImage(string fileName);
    }

    public static class Ilu
    {
        private const string IluNativeLibrary = "ILU.dll";

        public const int ILU_FILTER = 0x2600;

        [DllImport(IluNativeLibrary)] public static extern void iluInit();
        [DllImport(IluNativeLibrary)] public static extern void iluImageParameter(int pName, int param);
        [DllImport(IluNativeLibrary)] [return: MarshalAs(UnmanagedType.U1)] public static extern bool iluScale(int width, int height, int depth);
    }
}
