// Stand-in for the outside TagInterfaceV2 library: a file reader that reads numbers in the byte
// order of State, with only the members HaloBitmapInterface calls.
using System;
using System.IO;
using System.Text;

namespace TagInterfaceV2
{
    public enum EndianState
    {
        Little,
        Big
    }

    public class EndianReader
    {
        private readonly FileStream stream;

        public EndianState State;

        public EndianReader(string FileName) : this(FileName, EndianState.Little)
        {
        }

        public EndianReader(string FileName, EndianState State)
        {
            stream = new FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
            this.State = State;
        }

        public long Position
        {
            get { return stream.Position; }
            set { stream.Position = value; }
        }

        public long Length
        {
            get { return stream.Length; }
        }

        public byte[] ReadBytes(int Count)
        {
            byte[] bytes = new byte[Count];
            int read = 0;
            while(read < Count) {
                int n = stream.Read(bytes, read, Count - read);
                if(n == 0) throw new EndOfStreamException("Read past the end of the file.");
                read += n;
            }
            return bytes;
        }

        // The bytes of a number in machine order, swapped when the file's order differs.
        private byte[] ReadOrdered(int Count)
        {
            byte[] bytes = ReadBytes(Count);
            if((State == EndianState.Big) == BitConverter.IsLittleEndian) Array.Reverse(bytes);
            return bytes;
        }

        public byte ReadByte()
        {
            return ReadBytes(1)[0];
        }

        public short ReadInt16()
        {
            return BitConverter.ToInt16(ReadOrdered(2), 0);
        }

        public ushort ReadUInt16()
        {
            return BitConverter.ToUInt16(ReadOrdered(2), 0);
        }

        public int ReadInt32()
        {
            return BitConverter.ToInt32(ReadOrdered(4), 0);
        }

        public float ReadSingle()
        {
            return BitConverter.ToSingle(ReadOrdered(4), 0);
        }

        /// <summary>
        /// Reads Length bytes in file order; the text ends at the first zero byte.
        /// </summary>
        public string ReadASCIIString(int Length)
        {
            string text = Encoding.ASCII.GetString(ReadBytes(Length));
            int end = text.IndexOf('\0');
            return end < 0 ? text : text.Substring(0, end);
        }

        public void Close()
        {
            stream.Close();
        }
    }
}
