// Stand-in for AsyncWebResponse (records an HTTP stream in the background), which can't be had.
// Open starts reading the URL's response on a worker thread; Close stops it and raises DataRecorded
// with all bytes read.
using System;
using System.IO;
using System.Net;
using System.Threading;

public static class AsyncWebResponse
{
    public class DataReceivedEventArgs : EventArgs
    {
        public DataReceivedEventArgs(byte[] data) { Data = data; }
        public byte[] Data { get; private set; }
    }

    public delegate void DataRecordedEventHandler(DataReceivedEventArgs e);
    public static event DataRecordedEventHandler DataRecorded;

    private static Thread _reader;
    private static MemoryStream _buffer;
    private static volatile bool _stop;
    private static WebResponse _response;

    public static void Open(string url)
    {
        Close();
        _stop = false;
        _buffer = new MemoryStream();
        WebRequest request = WebRequest.Create(url);
        _reader = new Thread(() =>
        {
            try
            {
                _response = request.GetResponse();
                using (Stream s = _response.GetResponseStream())
                {
                    byte[] chunk = new byte[8192];
                    int n;
                    while (!_stop && (n = s.Read(chunk, 0, chunk.Length)) > 0)
                        lock (_buffer) _buffer.Write(chunk, 0, n);
                }
            }
            catch (Exception) { }
        });
        _reader.IsBackground = true;
        _reader.Start();
    }

    public static void Close()
    {
        if (_reader == null) return;
        _stop = true;
        if (_response != null) { try { _response.Close(); } catch (Exception) { } }
        _reader.Join(2000);
        _reader = null;
        _response = null;
        byte[] data;
        lock (_buffer) data = _buffer.ToArray();
        DataRecorded?.Invoke(new DataReceivedEventArgs(data));
    }
}
