// Stand-in for WaveLib of the Windows Media Format SDK wrapper (which can't be had): WaveStream reads the sound
// data of a RIFF/WAVE file and its format; AudioWriter is the base of the writers that take that data.
using System;
using System.IO;
using System.Text;

namespace WaveLib
{
    /// <summary>The format of a wave file: its "fmt " chunk as read.</summary>
    public class WaveFormat
    {
        internal WaveFormat(byte[] chunk)
        {
            Chunk = chunk;
        }

        internal byte[] Chunk { get; private set; }
        internal int AverageBytesPerSecond { get { return BitConverter.ToInt32(Chunk, 8); } }
        internal int BlockAlign { get { return BitConverter.ToInt16(Chunk, 12); } }
    }

    /// <summary>Reads the "data" chunk of a RIFF/WAVE file.</summary>
    public class WaveStream : Stream
    {
        private readonly Stream _file;
        private readonly long _dataStart;
        private readonly long _dataLength;

        public WaveStream(string fileName)
        {
            _file = new FileStream(fileName, FileMode.Open, FileAccess.Read);
            try
            {
                BinaryReader reader = new BinaryReader(_file);
                if (ReadTag(reader) != "RIFF") throw new InvalidDataException("Not a RIFF file: " + fileName);
                reader.ReadInt32();
                if (ReadTag(reader) != "WAVE") throw new InvalidDataException("Not a WAVE file: " + fileName);
                while (_file.Position + 8 <= _file.Length)
                {
                    string tag = ReadTag(reader);
                    int size = reader.ReadInt32();
                    if (tag == "fmt ")
                    {
                        Format = new WaveFormat(reader.ReadBytes(size));
                    }
                    else if (tag == "data")
                    {
                        _dataStart = _file.Position;
                        _dataLength = Math.Min(size, _file.Length - _dataStart);
                        break;
                    }
                    else
                    {
                        _file.Seek(size, SeekOrigin.Current);
                    }
                    if (size % 2 == 1) _file.Seek(1, SeekOrigin.Current);
                }
                if (Format == null || _dataStart == 0) throw new InvalidDataException("No wave format or data in " + fileName);
                _file.Position = _dataStart;
            }
            catch
            {
                _file.Dispose();
                throw;
            }
        }

        public WaveFormat Format { get; private set; }

        private static string ReadTag(BinaryReader reader)
        {
            return Encoding.ASCII.GetString(reader.ReadBytes(4));
        }

        public override bool CanRead { get { return true; } }
        public override bool CanSeek { get { return true; } }
        public override bool CanWrite { get { return false; } }
        public override long Length { get { return _dataLength; } }

        public override long Position
        {
            get { return _file.Position - _dataStart; }
            set { _file.Position = _dataStart + value; }
        }

        public override int Read(byte[] buffer, int offset, int count)
        {
            long left = _dataLength - Position;
            if (left <= 0) return 0;
            return _file.Read(buffer, offset, (int)Math.Min(count, left));
        }

        public override long Seek(long offset, SeekOrigin origin)
        {
            switch (origin)
            {
                case SeekOrigin.Begin: Position = offset; break;
                case SeekOrigin.Current: Position += offset; break;
                default: Position = _dataLength + offset; break;
            }
            return Position;
        }

        public override void Flush() { }
        public override void SetLength(long value) { throw new NotSupportedException(); }
        public override void Write(byte[] buffer, int offset, int count) { throw new NotSupportedException(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _file.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>Takes sound data of a given format and writes it to a stream.</summary>
    public abstract class AudioWriter
    {
        protected AudioWriter(Stream output, WaveFormat format)
        {
            Output = output;
            Format = format;
        }

        protected Stream Output { get; private set; }
        protected WaveFormat Format { get; private set; }

        /// <summary>About one second of sound, in whole blocks.</summary>
        public int OptimalBufferSize
        {
            get
            {
                int block = Math.Max(1, Format.BlockAlign);
                return Math.Max(block, Format.AverageBytesPerSecond / block * block);
            }
        }

        public abstract void Write(byte[] buffer, int index, int count);

        public virtual void Close()
        {
            Output.Close();
        }
    }
}
