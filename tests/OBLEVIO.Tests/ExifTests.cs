using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using MetadataExtractor;
using MetadataExtractor.Formats.Exif;
using OBLEVIO;
using Xunit;

/// <summary>
/// A photo stamped with the boat's position, speed, course and a comment.
/// </summary>
public class ExifTests
{
	[Fact]
	public void PhotoIsStampedWithPositionSpeedCourseAndComment()
	{
		var photo = new MemoryStream();
		new Bitmap(32, 24).Save(photo, ImageFormat.Jpeg);
		photo.Position = 0;
		var data = new ExifData { OwnLatitude = 54.5125, OwnLongitude = -10.25, OwnSpeed = 5.55, OwnCourse = 270, Comment = "Kiel Leuchtturm" };

		MemoryStream stamped = data.setData(photo);

		Assert.NotSame(photo, stamped);
		var dirs = ImageMetadataReader.ReadMetadata(stamped);
		var gps = dirs.OfType<GpsDirectory>().Single();
		GeoLocation location = gps.GetGeoLocation();
		Assert.Equal(54.5125, location.Latitude, 4);
		Assert.Equal(-10.25, location.Longitude, 4);
		Assert.Equal("N", gps.GetString(GpsDirectory.TagSpeedRef));
		Assert.Equal(5.5, gps.GetRational(GpsDirectory.TagSpeed).ToDouble());
		Assert.Equal(270.0, gps.GetRational(GpsDirectory.TagTrack).ToDouble());
		var ifd0 = dirs.OfType<ExifIfd0Directory>().Single();
		Assert.Equal("Kiel Leuchtturm", ifd0.GetString(ExifDirectoryBase.TagImageDescription));
		Assert.True(ifd0.ContainsTag(ExifDirectoryBase.TagDateTime));
		stamped.Position = 0;
		Assert.Equal(new Size(32, 24), Image.FromStream(stamped).Size);
	}
}
