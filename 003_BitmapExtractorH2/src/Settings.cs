/*
 * Holds the extractor's preferences and persists them in a fixed-layout binary file. The
 * constructor writes defaults when no file exists, then always calls Load, so the values in use
 * come from disk. Save and Load must walk the fields in the same order: a header of flags, path
 * lengths, options and colour, then each path whose flag is set, followed by a zero byte.
 */
using System.IO;

namespace Bitmap_Extractor_H2
{
    public class Settings
    {
        /// <summary>
        /// Written as its 16 characters; Load reads back exactly 16 and assigns them without
        /// comparing, so a marker of another length would shift every later field.
        /// </summary>
        public string FileHead = "BEH2_Config_File";
        public string Halo1TagsDir;
        public string Halo2TagsDir;
        public bool Halo1Installed;
        public bool Halo2Installed;

        public string CurrentDIR;
        public string CurrentFile;

        public bool AlwaysOverwrite;

        public bool BatchOverwrite;
        public int BatchExtractExtension;

        public System.Drawing.Color BackgrndColor;
        
        public Settings(string ConfigFile)
        {
            if (!File.Exists(ConfigFile))
            {
                Halo1TagsDir = "";
                Halo2TagsDir = "";
                // Save recomputes both Installed flags from Directory.Exists, so these values may
                // not be what reaches the file.
                Halo1Installed = true;
                Halo2Installed = true;

                CurrentDIR = "";
                CurrentFile = "";
                
                AlwaysOverwrite = true;

                BatchOverwrite = true;
                // Stored as a single byte, so only values 0 to 255 survive a save and load.
                BatchExtractExtension = 3;
                BackgrndColor = System.Drawing.Color.White;
                Save(ConfigFile);
            }
            Load(ConfigFile);
        }
        
        public void Load(string ConfigFile)
        {
            BinaryReader br = new BinaryReader(File.OpenRead(ConfigFile));
            FileHead = CharToString(br.ReadChars(16));
            Halo1Installed = br.ReadBoolean();
            // Skips the three padding bytes Save writes after each one-byte bool, so the length
            // that follows lines up.
            br.BaseStream.Position += 3;
            int H1DirLength = br.ReadInt32();
            
            Halo2Installed = br.ReadBoolean();
            br.BaseStream.Position += 3;
            int H2DirLength = br.ReadInt32();

            AlwaysOverwrite = br.ReadBoolean();
            BatchOverwrite = br.ReadBoolean();
            BatchExtractExtension = br.ReadByte();
            br.BaseStream.Position += 1;
            BackgrndColor = System.Drawing.Color.FromArgb(br.ReadInt32());
            // Skips the 8 reserved bytes; with the 16-character marker the first path then starts
            // at byte 48.
            br.BaseStream.Position += 8;

            if (Halo1Installed)
            {
                Halo1TagsDir = CharToString(br.ReadChars(H1DirLength));
                // A missing directory clears the in-memory values only; the file keeps the old
                // path until the next Save.
                if (!Directory.Exists(Halo1TagsDir))
                {
                    Halo1TagsDir = "";
                    Halo1Installed = false;
                }
                // Steps over the zero byte written after each path. Example: an ASCII path of
                // length 7 fills bytes 48 to 54, its terminator is byte 55, and the Halo 2 path
                // starts at 56.
                br.BaseStream.Position += 1;
            }
            if (Halo2Installed)
            {
                Halo2TagsDir = CharToString(br.ReadChars(H2DirLength));
                if (!Directory.Exists(Halo2TagsDir))
                {
                    Halo2TagsDir = "";
                    Halo2Installed = false;
                }
                br.BaseStream.Position += 1;
            }

            br.Close();
        }

        public void Save(string ConfigFile)
        {
            if (File.Exists(ConfigFile))
            {
                // Deleted first because FileMode.CreateNew fails when the file already exists.
                File.Delete(ConfigFile);
            }
            BinaryWriter bw = new BinaryWriter(File.Open(ConfigFile, FileMode.CreateNew, FileAccess.Write, FileShare.Read));
            bw.Write(FileHead.ToCharArray());
            if (!Directory.Exists(Halo1TagsDir))
            {
                this.Halo1Installed = false;
                this.Halo1TagsDir = "";
            }
            else
            {
                this.Halo1Installed = true;
            }
            bw.Write(this.Halo1Installed);
            bw.Write(new byte[3]);
            bw.Write(this.Halo1TagsDir.Length);
            if (!Directory.Exists(Halo2TagsDir))
            {
                this.Halo2Installed = false;
                this.Halo2TagsDir = "";
            }
            else
            {
                this.Halo2Installed = true;
            }
            bw.Write(this.Halo2Installed);
            bw.Write(new byte[3]);
            bw.Write(this.Halo2TagsDir.Length);
            bw.Write(this.AlwaysOverwrite);
            bw.Write(BatchOverwrite);
            bw.Write((byte)BatchExtractExtension);
            bw.Write((byte)0);
            // The colour is stored as its 32-bit ARGB value and rebuilt with Color.FromArgb in
            // Load.
            bw.Write(this.BackgrndColor.ToArgb());

            bw.Write(new byte[8]);
            if (Halo1Installed)
            {
                bw.Write(this.Halo1TagsDir.ToCharArray());
                bw.Write((byte)0);
            }
            if (Halo2Installed)
            {
                bw.Write(this.Halo2TagsDir.ToCharArray());
                bw.Write((byte)0);
            }
            bw.Close();
        }
        private string CharToString(char[] CharArray)
        {
            string s = "";
            foreach (char c in CharArray)
            {
                s += c;
            }
            return s;
        }
    }

}
