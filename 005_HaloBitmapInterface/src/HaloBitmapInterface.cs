/*
 * Wraps the two tag readers behind one object that finds a bitmap tag's images and turns them into
 * DDS data through DevILInterface, either for display as a System.Drawing.Bitmap or for saving to
 * disk. The constructor checks that five DLLs sit beside the executable and detects the tag
 * version from four bytes at offset 36. It then calls LoadBitmap, which parses the header with the
 * matching reader and byte order. GetImage, SaveImageAll and SaveImageSingle reopen the file, seek
 * to Pixel_Data_Base_Address plus an image's Pixel_Offset, read Pixel_Count bytes and pass them to
 * DDSBuilder. ErrorFlag records the outcome of construction and loading, and failures are appended
 * to HBIDebug.txt.
 */
using System;

using System.IO;

using DevILInterface;

using TagInterfaceV2;

using HaloBitmapInterface.Halo1;

using HaloBitmapInterface.Halo2;

namespace HaloBitmapInterface
{
    /// <summary>
    /// Each call opens the log, appends one framed entry and closes it again.
    /// </summary>
    class HBIErrorWriter
    {
        public void WriteError(Exception E, string ErroneousFile)
        {

            // Opening in append mode creates HBIDebug.txt in the startup folder if absent and
            // otherwise keeps earlier entries.
            StreamWriter sw = new System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath + "\\HBIDebug.txt", true);
            sw.WriteLine("----------------------------------------------");
            sw.WriteLine("Bitmap Extraction Error - " + DateTime.Now.ToString());
            sw.WriteLine("File: " + ErroneousFile);
            sw.WriteLine("Exception:");
            // Only the exception message is logged, not its type or stack trace.
            sw.WriteLine(E.Message);
            sw.WriteLine("----------------------------------------------");
            sw.Close();
        }
    }

    public class HaloBitmapInterface
    {
        public readonly int BitmapIndex;
        public readonly string FileOpen;
        public readonly HaloVersion Version;

        /// <summary>
        /// Set by the constructor, GetVersion and LoadBitmap; true means the object holds no usable
        /// header.
        /// </summary>
        public bool ErrorFlag = false;
        private HBIErrorWriter EW = new HBIErrorWriter();

        /// <summary>
        /// Only the field matching Version is created, by LoadBitmap; the other stays null.
        /// </summary>
        public Halo1.HaloBitmap Halo1Bitmap;
        public Halo2.HaloBitmap Halo2Bitmap;

        [Flags]
        public enum HaloVersion : short
        {
            HaloCE = 0,
            Halo2Vista = 1,
            Unknown = 2,
            FileError = 3
        }

        /// <summary>
        /// Opens the file only to read the type marker, so the reader's byte order does not affect
        /// the four ASCII bytes compared below. A missing or empty file gives FileError and an
        /// unrecognised marker gives Unknown, each logged; a match clears ErrorFlag.
        /// </summary>
        public HaloVersion GetVersion(string FileName)
        {
            if(!File.Exists(FileName)) {
                ErrorFlag = true;
                EW.WriteError(new Exception("File does not exist."), FileName);
                return HaloVersion.FileError;
            }

            EndianReader ER = new EndianReader(FileName, EndianState.Big);

            if(ER.Length == 0) {
                ErrorFlag = true;
                EW.WriteError(new Exception("File is corrupt."), FileName);
                ER.Close();
                return HaloVersion.FileError;
            }

            ER.Position = 36;

            // "mtib" is "bitm" with its bytes reversed, and LoadBitmap reads that version
            // little-endian.
            switch(ER.ReadASCIIString(4)) {
                case "bitm":
                    ER.Close();
                    ErrorFlag = false;
                    return HaloVersion.HaloCE;
                case "mtib":
                    ER.Close();
                    ErrorFlag = false;
                    return HaloVersion.Halo2Vista;
                default:
                    ErrorFlag = true;
                    EW.WriteError(new Exception("Unknown file type."), FileName);
                    ER.Close();
                    return HaloVersion.Unknown;
            }            
        }

        /// <summary>
        /// Checks run in order and the first failure logs and returns, leaving FileOpen unset and
        /// no header loaded, so ErrorFlag must be checked before the image methods are used.
        /// </summary>
        public HaloBitmapInterface(string BitmapFile, int Index)
        {
            // Each DLL is looked up by exact name in the application's startup folder.
            if(!File.Exists(System.Windows.Forms.Application.StartupPath + "\\DevIL.dll")) {
                ErrorFlag = true;
                EW.WriteError(new Exception("DevIL.dll is missing."), BitmapFile);
                return;
            }

            if(!File.Exists(System.Windows.Forms.Application.StartupPath + "\\ILU.dll")) {
                ErrorFlag = true;
                EW.WriteError(new Exception("ILU.dll is missing."), BitmapFile);
                return;
            }

            if(!File.Exists(System.Windows.Forms.Application.StartupPath + "\\ILUT.dll")) {
                ErrorFlag = true;
                EW.WriteError(new Exception("ILUT.dll is missing."), BitmapFile);
                return;
            }

            if(!File.Exists(System.Windows.Forms.Application.StartupPath + "\\TagInterfaceV2.dll")) {
                ErrorFlag = true;
                EW.WriteError(new Exception("TagInterfaceV2.dll is missing."), BitmapFile);
                return;
            }

            if(!File.Exists(System.Windows.Forms.Application.StartupPath + "\\Tao.DevIl.dll")) {
                ErrorFlag = true;
                EW.WriteError(new Exception("Tao.DevIl.dll is missing."), BitmapFile);
                return;
            }

            BitmapIndex = Index;

            // GetVersion sets ErrorFlag, so this test catches a missing, empty or unrecognised
            // file.
            Version = GetVersion(BitmapFile);

            if(ErrorFlag) {
                return;
            }

            // FileOpen is assigned only once the version is known, and every later method reopens
            // the file by this name.
            FileOpen = BitmapFile;

            LoadBitmap();
        }

        public void LoadBitmap()
        {
            // No byte order is given here; the switch sets State to match the version before Load
            // reads anything.
            EndianReader ER = new EndianReader(FileOpen);

            // 192 bytes is where the Halo 2 header ends, so a shorter file cannot hold either
            // header.
            if(ER.Length < 192) {
                ErrorFlag = true;
                EW.WriteError(new Exception("No bitmaps to extract."), FileOpen);
                ER.Close();
                return;
            }

            ER.Position = 64;
            switch(Version) {
                case HaloVersion.HaloCE:
                    Halo1Bitmap = new Halo1.HaloBitmap();
                    ER.State = EndianState.Big;
                    // ErrorFlag takes the negation of Load's result, so a successful load clears
                    // it.
                    ErrorFlag = !Halo1Bitmap.Load(ER);
                    break;
                case HaloVersion.Halo2Vista:
                    Halo2Bitmap = new Halo2.HaloBitmap();
                    ER.State = EndianState.Little;
                    ErrorFlag = !Halo2Bitmap.Load(ER);
                    break;
            }

            if(ErrorFlag) {
                EW.WriteError(new Exception("The bitmap header is invalid or holds no bitmaps."), FileOpen);
            }

            ER.Close();
        }

        /// <summary>
        /// BitmapNumber is a 0-based index into Bitmaps; an out-of-range index or read failure
        /// throws inside the try, gets logged, and yields null.
        /// </summary>
        public System.Drawing.Bitmap GetImage(int BitmapNumber, DevILScaleType Scale_Type, int ScaleWidth, int ScaleHeight)
        {
            byte[] DDSFile = new byte[0];

            byte[] RawBitmapData = new byte[0];

            DevILInterface.DevILInterface DIL = new DevILInterface.DevILInterface();

            EndianReader ER = new EndianReader(FileOpen);

            try {
                switch(Version) {
                    case HaloVersion.HaloCE:

                        // For example, with Pixel_Data_Base_Address 204 and Pixel_Offset 4096 the
                        // read starts at absolute position 4300.
                        ER.Position = Halo1Bitmap.Pixel_Data_Base_Address + Halo1Bitmap.Bitmaps[BitmapNumber].Pixel_Offset;

                        RawBitmapData = ER.ReadBytes((int)Halo1Bitmap.Bitmaps[BitmapNumber].Pixel_Count);

                        // The enum casts keep the tag's numbers unchanged, and the last argument
                        // is true for display.
                        DDSFile = DIL.DDSBuilder(  RawBitmapData
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].Height
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].Width
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].Depth
                                                 , (DevILInterface.BitmapType)Halo1Bitmap.Bitmaps[BitmapNumber].Bitmap_Type
                                                 , (DevILInterface.Pixel_Format)Halo1Bitmap.Bitmaps[BitmapNumber].Bitmap_Pixel_Format
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].MipMap_Count
                                                 , true);
                        break;
                    case HaloVersion.Halo2Vista:

                        ER.Position = Halo2Bitmap.Pixel_Data_Base_Address + Halo2Bitmap.Bitmaps[BitmapNumber].Pixel_Offset;

                        RawBitmapData = ER.ReadBytes((int)Halo2Bitmap.Bitmaps[BitmapNumber].Pixel_Count);

                        DDSFile = DIL.DDSBuilder( RawBitmapData
                                                , Halo2Bitmap.Bitmaps[BitmapNumber].Height
                                                , Halo2Bitmap.Bitmaps[BitmapNumber].Width
                                                , Halo2Bitmap.Bitmaps[BitmapNumber].Depth
                                                , (DevILInterface.BitmapType)Halo2Bitmap.Bitmaps[BitmapNumber].Bitmap_Type
                                                , (DevILInterface.Pixel_Format)Halo2Bitmap.Bitmaps[BitmapNumber].Bitmap_Pixel_Format
                                                , Halo2Bitmap.Bitmaps[BitmapNumber].MipMap_Count
                                                , true);
                        break;
                }

                ER.Close();
            }
            catch(Exception E) {
                ER.Close();
                EW.WriteError(E, FileOpen);
                return null;
            }

            // DevILLoad runs after the try, so its exceptions reach the caller rather than the
            // log; the image is resampled with the BELL filter to the requested size.
            return DIL.DevILLoad(DDSFile, DevILImageFormat.DDS, Scale_Type, DevILScaleFilter.BELL, ScaleWidth, ScaleHeight);
        }

        /// <summary>
        /// Writes every image in Bitmaps and returns true only if all were saved; on an exception,
        /// files already written stay on disk and the method logs and returns false.
        /// </summary>
        public bool SaveImageAll(string SaveName, bool OverWrite)
        {
            string FileModified = "";
            byte[] DDSFile = new byte[0];
            byte[] RawBitmapData = new byte[0];

            DevILInterface.DevILInterface DIL = new DevILInterface.DevILInterface();

            EndianReader ER = null;

            bool UseMips = false;

            // Path.GetExtension includes the dot and the comparison is case-sensitive, so only an
            // exact ".dds" leaves UseMips false; "out.DDS" sets it.
            if(Path.GetExtension(SaveName) != ".dds") UseMips = true;

            try {
                switch(Version) {
                    case HaloVersion.HaloCE:
                        for(int a = 0; a < Halo1Bitmap.Bitmaps.Count; a++) {

                            // A new reader per image, closed at the end of the iteration; the
                            // catch closes the last one opened if an exception stops the loop.
                            ER = new EndianReader(FileOpen);
                            ER.Position = Halo1Bitmap.Pixel_Data_Base_Address + Halo1Bitmap.Bitmaps[a].Pixel_Offset;

                            RawBitmapData = ER.ReadBytes((int)Halo1Bitmap.Bitmaps[a].Pixel_Count);

                            DDSFile = DIL.DDSBuilder( RawBitmapData
                                                 , Halo1Bitmap.Bitmaps[a].Height
                                                 , Halo1Bitmap.Bitmaps[a].Width
                                                 , Halo1Bitmap.Bitmaps[a].Depth
                                                 , (DevILInterface.BitmapType)Halo1Bitmap.Bitmaps[a].Bitmap_Type
                                                 , (DevILInterface.Pixel_Format)Halo1Bitmap.Bitmaps[a].Bitmap_Pixel_Format
                                                 , Halo1Bitmap.Bitmaps[a].MipMap_Count
                                                 , UseMips);

                            FileModified = SaveName;

                            // The first image keeps SaveName; later ones get "_a" before the
                            // extension, so "out.png" becomes "out_2.png" for a = 2, and a name
                            // with no extension gets the suffix at its end.
                            if(a != 0) {
                                FileModified = SaveName.Insert(SaveName.Length - Path.GetExtension(SaveName).Length, "_" + a.ToString());
                            }

                            // The image format argument is always DDS, whatever extension SaveName
                            // has.
                            DIL.SaveBitmap(FileModified, DDSFile, DevILImageFormat.DDS, OverWrite);

                            ER.Close();
                        }
                        break;
                    case HaloVersion.Halo2Vista:
                        for(int a = 0; a < Halo2Bitmap.Bitmaps.Count; a++) {

                            ER = new EndianReader(FileOpen);
                            ER.Position = Halo2Bitmap.Pixel_Data_Base_Address + Halo2Bitmap.Bitmaps[a].Pixel_Offset;

                            RawBitmapData = ER.ReadBytes((int)Halo2Bitmap.Bitmaps[a].Pixel_Count);

                            DDSFile = DIL.DDSBuilder( RawBitmapData
                                                 , Halo2Bitmap.Bitmaps[a].Height
                                                 , Halo2Bitmap.Bitmaps[a].Width
                                                 , Halo2Bitmap.Bitmaps[a].Depth
                                                 , (DevILInterface.BitmapType)Halo2Bitmap.Bitmaps[a].Bitmap_Type
                                                 , (DevILInterface.Pixel_Format)Halo2Bitmap.Bitmaps[a].Bitmap_Pixel_Format
                                                 , Halo2Bitmap.Bitmaps[a].MipMap_Count
                                                 , UseMips);

                            FileModified = SaveName;

                            if(a != 0) {
                                FileModified = SaveName.Insert(SaveName.Length - Path.GetExtension(SaveName).Length, "_" + a.ToString());
                            }

                            DIL.SaveBitmap(FileModified, DDSFile, DevILImageFormat.DDS, OverWrite);

                            ER.Close();
                        }
                        break;
                }

                return true;
            }
            catch(Exception E) {
                ER?.Close();
                EW.WriteError(E, FileOpen);
                return false;
            }            
        }

        /// <summary>
        /// Saves one image using the same naming rule as SaveImageAll: index 0 keeps SaveName, and
        /// any other index inserts "_n" before the file name's extension. On failure, including an
        /// out-of-range BitmapNumber, it logs and returns false.
        /// </summary>
        public bool SaveImageSingle(string SaveName, bool OverWrite, int BitmapNumber)
        {
            string FileModified = "";
            byte[] DDSFile = new byte[0];
            byte[] RawBitmapData = new byte[0];

            DevILInterface.DevILInterface DIL = new DevILInterface.DevILInterface();

            // Opened before the try so the catch can close it; the reader is not used when Version
            // matches neither case.
            EndianReader ER = new EndianReader(FileOpen);

            bool UseMips = false;

            // Same rule as SaveImageAll: any extension other than an exact ".dds" sets UseMips.
            if(Path.GetExtension(SaveName) != ".dds") UseMips = true;

            try {
                switch(Version) {
                    case HaloVersion.HaloCE:
            
                            ER.Position = Halo1Bitmap.Pixel_Data_Base_Address + Halo1Bitmap.Bitmaps[BitmapNumber].Pixel_Offset;

                            RawBitmapData = ER.ReadBytes((int)Halo1Bitmap.Bitmaps[BitmapNumber].Pixel_Count);

                            DDSFile = DIL.DDSBuilder( RawBitmapData
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].Height
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].Width
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].Depth
                                                 , (DevILInterface.BitmapType)Halo1Bitmap.Bitmaps[BitmapNumber].Bitmap_Type
                                                 , (DevILInterface.Pixel_Format)Halo1Bitmap.Bitmaps[BitmapNumber].Bitmap_Pixel_Format
                                                 , Halo1Bitmap.Bitmaps[BitmapNumber].MipMap_Count
                                                 , UseMips);

                            FileModified = SaveName;

                            // For example, "tex.tga" with BitmapNumber 3 is saved as "tex_3.tga".
                            if(BitmapNumber != 0) {
                                FileModified = SaveName.Insert(SaveName.Length - Path.GetExtension(SaveName).Length, "_" + BitmapNumber.ToString());
                            }

                            DIL.SaveBitmap(FileModified, DDSFile, DevILImageFormat.DDS, OverWrite);
                        break;
                    case HaloVersion.Halo2Vista:
            
                            ER.Position = Halo2Bitmap.Pixel_Data_Base_Address + Halo2Bitmap.Bitmaps[BitmapNumber].Pixel_Offset;

                            RawBitmapData = ER.ReadBytes((int)Halo2Bitmap.Bitmaps[BitmapNumber].Pixel_Count);

                            DDSFile = DIL.DDSBuilder( RawBitmapData
                                                 , Halo2Bitmap.Bitmaps[BitmapNumber].Height
                                                 , Halo2Bitmap.Bitmaps[BitmapNumber].Width
                                                 , Halo2Bitmap.Bitmaps[BitmapNumber].Depth
                                                 , (DevILInterface.BitmapType)Halo2Bitmap.Bitmaps[BitmapNumber].Bitmap_Type
                                                 , (DevILInterface.Pixel_Format)Halo2Bitmap.Bitmaps[BitmapNumber].Bitmap_Pixel_Format
                                                 , Halo2Bitmap.Bitmaps[BitmapNumber].MipMap_Count
                                                 , UseMips);

                            FileModified = SaveName;

                            if(BitmapNumber != 0) {
                                FileModified = SaveName.Insert(SaveName.Length - Path.GetExtension(SaveName).Length, "_" + BitmapNumber.ToString());
                            }

                            DIL.SaveBitmap(FileModified, DDSFile, DevILImageFormat.DDS, OverWrite);
                        break;
                }

                // Reached only if the build and save did not throw; the catch closes the reader on
                // the failing path instead.
                ER.Close();
            }
            catch(Exception E) {
                ER.Close();
                EW.WriteError(E, FileOpen);
                return false;
            }

            return true;
        }
    }
}
