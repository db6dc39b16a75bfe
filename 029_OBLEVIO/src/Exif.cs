/*
 * Builds EXIF properties from a position, speed, course, comment and the current UTC time, and
 * attaches them to a System.Drawing.Image through the inherited addProperty. ExifTag supplies the
 * numeric ids. Each helper returns early when the image or value is missing, so callers can pass
 * unset nullable fields straight through. Coordinates are written as a hemisphere letter taken
 * from the sign plus an array built by the inherited calculateDegMinSec. Speed and course are
 * stored in tenths as an unsigned fraction.
 */
using System;
using JpegExifLib;
using System.Drawing;

namespace OBLEVIO
{
    /// <summary>
    /// EXIF tags
    /// </summary>
    public enum ExifTag : int
    {
        /// <summary>
        /// Ids 1–4 and 12–15 match the EXIF GPS tag numbers for latitude, longitude, speed and
        /// track with their reference tags, and 306 and 270 match the standard DateTime and
        /// ImageDescription tags.
        /// </summary>
        TCOwnLatitudeRef = 0x01,     // 1
        TCOwnLatitude = 0x02,        // 2
        TCOwnLongitudeRef = 0x03,    // 3
        TCOwnLongitude = 0x04,       // 4
        TCOwnSpeedRef = 0x0c,        // 12
        TCOwnSpeed = 0x0d,           // 13
        TCOwnCourseRef = 0x0e,       // 14
        TCOwnCourse = 0x0f,          // 15
        TCCreateDZ = 0x0132,         // 306
        TCComment = 0x010e           // 270 
    }

    /// <summary>
    /// Writes EXIF properties into an image
    /// </summary>
    public class Exif : JpegExifLib.Exif
    {
        #region public static methods...
        public static void addOwnLatitude(Image img, double? value)
        {
            if (!value.HasValue || img == null)
                return;

            ExifProperty ch, lat;
            // The sign picks the hemisphere: a negative value gives "S", and zero or a positive
            // value gives "N". The signed value itself is still passed to calculateDegMinSec.
            if (value < 0.0)
                ch = new ExifAscii((int)ExifTag.TCOwnLatitudeRef, "S");
            else
                ch = new ExifAscii((int)ExifTag.TCOwnLatitudeRef, "N");

            lat = new ExifURationalArray((int)ExifTag.TCOwnLatitude, calculateDegMinSec(value.Value));
            addProperty(img, ch, lat);
        }
        public static void addOwnLongitude(Image img, double? value)
        {
            if (!value.HasValue || img == null)
                return;

            ExifProperty ch, lng;
            // The same sign rule as latitude applies here, with negative values mapping to "W" and
            // all others to "E".
            if (value < 0.0)
                ch = new ExifAscii((int)ExifTag.TCOwnLongitudeRef, "W");
            else
                ch = new ExifAscii((int)ExifTag.TCOwnLongitudeRef, "E");

            lng = new ExifURationalArray((int)ExifTag.TCOwnLongitude, calculateDegMinSec(value.Value));
            addProperty(img, ch, lng);
        }
        public static void addOwnSpeed(System.Drawing.Image img, double? value)
        {
            if (!value.HasValue || img == null)
                return;

            ExifProperty ch, sp;
            ch = new ExifAscii((int)ExifTag.TCOwnSpeedRef, "N");

            // The value is scaled to tenths and truncated by the uint cast, so 12.37 becomes
            // 123/10, which reads back as 12.3.
            MathEx.UFraction32 ufractio = new MathEx.UFraction32((uint)(value.Value * 10), 10);
            sp = new ExifURational((int)ExifTag.TCOwnSpeed, (MathEx.UFraction32)ufractio);

            // The reference and the value are added in two separate calls, whereas the coordinate
            // helpers pass both to one call.
            addProperty(img, ch);
            addProperty(img, sp);
        }
        public static void addOwnCourse(Image img, double? value)
        {
            if (!value.HasValue || img == null)
                return;

            ExifProperty ch, cr;
            // "T" marks the course as measured from true north, following the EXIF GPS convention.
            ch = new ExifAscii((int)ExifTag.TCOwnCourseRef, "T");

            // This uses the same tenths encoding as speed, so 271.95 is stored as 2719/10.
            MathEx.UFraction32 ufractio = new MathEx.UFraction32((uint)(value.Value * 10), 10);
            cr = new ExifURational((int)ExifTag.TCOwnCourse, (MathEx.UFraction32)ufractio);

            addProperty(img, ch);
            addProperty(img, cr);
        }
        public static void addCreateDZ(Image img)
        {
            if (img == null)
                return;

            string format = "yyyy:MM:dd HH:mm:ss";
            // The timestamp is taken at the moment of the call, not from the image. It uses the
            // EXIF colon-separated date layout in UTC.
            string nowUTC = DateTime.UtcNow.ToString(format);
            ExifProperty dateZ = new ExifAscii((int)ExifTag.TCCreateDZ, nowUTC);
            addProperty(img, dateZ);
        }
        public static void addComment(Image img, string value)
        {
            // Null or empty text adds nothing to the image.
            if (String.IsNullOrEmpty(value) || img == null)
                return;

            ExifProperty comment = new ExifAscii((int)ExifTag.TCComment, value);
            addProperty(img, comment);
        }
        #endregion
    }
}
