/*
 * Holds optional position, speed, course and comment values for a photo and writes them, together
 * with a UTC creation time, into an image through the Exif helpers. The stream overload decodes
 * the bytes, applies the image overload and re-encodes the result into a new stream. Fields left
 * null are skipped by the helpers, so only assigned values reach the output.
 */
using System.IO;
using System.Drawing.Imaging;
using System.Drawing;

namespace OBLEVIO
{
    /// <summary>
    /// Дополнительные свойства EXIF фотографии
    /// </summary>
    public class ExifData
    {
        #region public fields...
        /// <summary>
        /// A null value leaves the matching EXIF tag unwritten.
        /// </summary>
        public double? OwnLatitude;
        public double? OwnLongitude;
        public double? OwnSpeed;
        public double? OwnCourse;
        public string Comment;
        #endregion

        #region Public method...
        public MemoryStream setData(MemoryStream memImage)
        {
            // Any exception during decoding or saving is swallowed, and the caller gets back the
            // input stream itself instead of a new one.
            try
            {
                if (memImage != null && memImage.Length > 0)
                {
                    Image img = setData(Image.FromStream(memImage));

                    MemoryStream memnew = new MemoryStream();
                    // Re-encodes in the decoded image's own format so a JPEG input stays JPEG,
                    // with the properties written as EXIF segment.
                    Exif.save(img, memnew);
                    // Rewinds the new stream so the caller can read the result from the start.
                    memnew.Seek(0, SeekOrigin.Begin);
                    return memnew;
                }
            }
            catch { }

            return memImage;
        }
        public Image setData(Image img)
        {
            if (img != null)
            {
                // The creation time is written whenever the image is non-null, even if every field
                // is null.
                Exif.addCreateDZ(img);
                Exif.addOwnLatitude(img, this.OwnLatitude);
                Exif.addOwnLongitude(img, this.OwnLongitude);
                Exif.addOwnSpeed(img, this.OwnSpeed);
                Exif.addOwnCourse(img, this.OwnCourse);
                Exif.addComment(img, this.Comment);
            }
            return img;
        }
        #endregion
    }
}
