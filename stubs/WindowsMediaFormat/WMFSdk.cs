// Stand-in for WMFSdk of the Windows Media Format SDK wrapper (which can't be had): there is no Windows Media
// encoder here. ProfileManager hands back a profile that only holds its data, and WmaWriter writes the sound
// as it comes, in a RIFF/WAVE container (the format of the source, with the attributes as a LIST INFO chunk
// where they have a name there) instead of encoding it to Windows Media Audio.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using WaveLib;

namespace WindowsMediaFormat.WMFSdk
{
    public enum WMT_ATTR_DATATYPE { WMT_TYPE_STRING }

    /// <summary>A named attribute (metadata) of a media file.</summary>
    public struct WM_Attr
    {
        public WM_Attr(string name, WMT_ATTR_DATATYPE type, object value)
        {
            Name = name;
            DataType = type;
            Value = value;
        }

        internal string Name { get; private set; }
        internal WMT_ATTR_DATATYPE DataType { get; private set; }
        internal object Value { get; private set; }
    }

    /// <summary>An encoding profile.</summary>
    public interface IWMProfile
    {
    }

    public class WMProfileManager
    {
        private class Profile : IWMProfile
        {
            internal Profile(string data) { Data = data; }
            internal string Data { get; private set; }
        }

        public void LoadProfileByData(string profileData, out IWMProfile profile)
        {
            profile = new Profile(profileData);
        }
    }

    public static class WM
    {
        public static readonly WMProfileManager ProfileManager = new WMProfileManager();
    }

    /// <summary>Writes the sound it is given to a RIFF/WAVE file (see the top of this file).</summary>
    public class WmaWriter : AudioWriter
    {
        private static readonly Dictionary<string, string> InfoIds = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "Title", "INAM" }, { "Author", "IART" }, { "Copyright", "ICOP" }, { "Description", "ICMT" }
        };

        private readonly long _riffStart;
        private long _dataSizePosition;
        private long _dataLength;

        public WmaWriter(Stream output, WaveFormat format, IWMProfile profile, WM_Attr[] attributes) : base(output, format)
        {
            _riffStart = output.Position;
            BinaryWriter w = new BinaryWriter(output, Encoding.ASCII, true);
            w.Write(Encoding.ASCII.GetBytes("RIFF"));
            w.Write(0);
            w.Write(Encoding.ASCII.GetBytes("WAVE"));
            WriteChunk(w, "fmt ", format.Chunk);
            WriteInfo(w, attributes);
            w.Write(Encoding.ASCII.GetBytes("data"));
            _dataSizePosition = output.Position;
            w.Write(0);
            w.Flush();
        }

        private static void WriteChunk(BinaryWriter w, string id, byte[] data)
        {
            w.Write(Encoding.ASCII.GetBytes(id));
            w.Write(data.Length);
            w.Write(data);
            if (data.Length % 2 == 1) w.Write((byte)0);
        }

        private static void WriteInfo(BinaryWriter w, WM_Attr[] attributes)
        {
            MemoryStream info = new MemoryStream();
            BinaryWriter iw = new BinaryWriter(info);
            iw.Write(Encoding.ASCII.GetBytes("INFO"));
            foreach (WM_Attr a in attributes ?? new WM_Attr[0])
            {
                string id;
                if (a.Name == null || a.Value == null || !InfoIds.TryGetValue(a.Name, out id)) continue;
                WriteChunk(iw, id, Encoding.UTF8.GetBytes(a.Value.ToString() + "\0"));
            }
            if (info.Length > 4) WriteChunk(w, "LIST", info.ToArray());
        }

        public override void Write(byte[] buffer, int index, int count)
        {
            Output.Write(buffer, index, count);
            _dataLength += count;
        }

        public override void Close()
        {
            if (_dataLength % 2 == 1) Output.WriteByte(0);
            long end = Output.Position;
            BinaryWriter w = new BinaryWriter(Output, Encoding.ASCII, true);
            Output.Position = _dataSizePosition;
            w.Write((int)_dataLength);
            Output.Position = _riffStart + 4;
            w.Write((int)(end - _riffStart - 8));
            w.Flush();
            Output.Position = end;
            base.Close();
        }
    }
}
