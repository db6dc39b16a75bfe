/*
 * Carries the output file name of a finished capture to CaptureCompleted handlers, through a
 * read-only property the constructor sets once.
 */
namespace OBLEVIO.VideoCaptureLib
{
    public class CaptureCompletedEventArgs
    {
        private string _filename = null;

        public string Filename
        {
            get
            {
                return _filename;
            }
        }

        public CaptureCompletedEventArgs(string filename)
        {
            _filename = filename;
        }
    }

    public delegate void CaptureCompletedEventHandler(CaptureCompletedEventArgs e);
}
