// Stand-in for JpegExifLib, which can't be had: the members 029 calls, written from its callers.
// Properties go into the image as GDI+ property items; save writes the JPEG with an EXIF (APP1)
// segment of its own, since Mono's GDI+ drops property items when it saves a JPEG.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.Serialization;
using System.Text;

namespace JpegExifLib
{
	public static class MathEx
	{
		public struct UFraction32
		{
			public uint Numerator;
			public uint Denominator;

			public UFraction32(uint numerator, uint denominator)
			{
				Numerator = numerator;
				Denominator = denominator;
			}
		}
	}

	/// <summary>
	/// One EXIF tag with its TIFF type and little-endian value bytes.
	/// </summary>
	public abstract class ExifProperty
	{
		public readonly int Tag;
		internal readonly short Type;
		internal readonly byte[] Value;

		protected ExifProperty(int tag, short type, byte[] value)
		{
			Tag = tag;
			Type = type;
			Value = value;
		}

		internal static byte[] rationals(MathEx.UFraction32[] values)
		{
			byte[] result = new byte[values.Length * 8];
			for (int i = 0; i < values.Length; i++)
			{
				BitConverter.GetBytes(values[i].Numerator).CopyTo(result, i * 8);
				BitConverter.GetBytes(values[i].Denominator).CopyTo(result, i * 8 + 4);
			}
			return result;
		}
	}

	public class ExifAscii : ExifProperty
	{
		public ExifAscii(int tag, string value)
			: base(tag, 2, Encoding.ASCII.GetBytes(value + "\0"))
		{
		}
	}

	public class ExifURational : ExifProperty
	{
		public ExifURational(int tag, MathEx.UFraction32 value)
			: base(tag, 5, rationals(new MathEx.UFraction32[] { value }))
		{
		}
	}

	public class ExifURationalArray : ExifProperty
	{
		public ExifURationalArray(int tag, MathEx.UFraction32[] values)
			: base(tag, 5, rationals(values))
		{
		}
	}

	public class Exif
	{
		public static void addProperty(Image img, params ExifProperty[] properties)
		{
			foreach (ExifProperty p in properties)
			{
				// PropertyItem has no public constructor.
				PropertyItem item = (PropertyItem)FormatterServices.GetUninitializedObject(typeof(PropertyItem));
				item.Id = p.Tag;
				item.Type = p.Type;
				item.Len = p.Value.Length;
				item.Value = p.Value;
				img.SetPropertyItem(item);
			}
		}

		/// <summary>
		/// Degrees, minutes and seconds (to a hundredth) of the unsigned angle: 53.5125 gives
		/// 53/1, 30/1, 4500/100.
		/// </summary>
		public static MathEx.UFraction32[] calculateDegMinSec(double value)
		{
			double abs = Math.Abs(value);
			uint deg = (uint)Math.Floor(abs);
			double minutes = (abs - deg) * 60;
			uint min = (uint)Math.Floor(minutes);
			uint sec = (uint)Math.Round((minutes - min) * 6000);
			return new MathEx.UFraction32[]
			{
				new MathEx.UFraction32(deg, 1),
				new MathEx.UFraction32(min, 1),
				new MathEx.UFraction32(sec, 100)
			};
		}

		/// <summary>
		/// Saves the image in its own format. A JPEG gets the image's property items as EXIF
		/// segment right after its start marker, unless the encoder wrote one: GPS tags (0-31) in
		/// the GPS directory, the others in the first.
		/// </summary>
		public static void save(Image img, Stream stream)
		{
			MemoryStream encoded = new MemoryStream();
			img.Save(encoded, img.RawFormat);
			byte[] jpeg = encoded.ToArray();
			List<PropertyItem> ifd0 = new List<PropertyItem>();
			List<PropertyItem> gps = new List<PropertyItem>();
			foreach (PropertyItem item in img.PropertyItems)
			{
				if (item.Id <= 0x1F)
				{
					gps.Add(item);
				}
				else if (item.Id >= 0x0100 && item.Id < 0x5000)
				{
					ifd0.Add(item);
				}
			}
			if (!img.RawFormat.Equals(ImageFormat.Jpeg) || ifd0.Count + gps.Count == 0 || hasExif(jpeg))
			{
				stream.Write(jpeg, 0, jpeg.Length);
				return;
			}

			MemoryStream tiff = new MemoryStream();
			BinaryWriter w = new BinaryWriter(tiff);
			w.Write(new byte[] { 0x49, 0x49, 0x2A, 0x00 });
			w.Write(8u);
			int ifd0Size = 2 + (ifd0.Count + (gps.Count > 0 ? 1 : 0)) * 12 + 4;
			int gpsOffset = 8 + ifd0Size + dataSize(ifd0);
			writeIfd(w, ifd0, gps.Count > 0 ? gpsOffset : 0);
			if (gps.Count > 0)
			{
				writeIfd(w, gps, 0);
			}

			byte[] body = tiff.ToArray();
			int length = 2 + 6 + body.Length;
			MemoryStream result = new MemoryStream();
			result.Write(jpeg, 0, 2);
			result.Write(new byte[] { 0xFF, 0xE1, (byte)(length >> 8), (byte)length }, 0, 4);
			result.Write(Encoding.ASCII.GetBytes("Exif\0\0"), 0, 6);
			result.Write(body, 0, body.Length);
			result.Write(jpeg, 2, jpeg.Length - 2);
			result.WriteTo(stream);
		}

		private static bool hasExif(byte[] jpeg)
		{
			int pos = 2;
			while (pos + 10 < jpeg.Length && jpeg[pos] == 0xFF && jpeg[pos + 1] >= 0xE0 && jpeg[pos + 1] <= 0xEF)
			{
				if (jpeg[pos + 1] == 0xE1 && Encoding.ASCII.GetString(jpeg, pos + 4, 4) == "Exif")
				{
					return true;
				}
				pos += 2 + (jpeg[pos + 2] << 8 | jpeg[pos + 3]);
			}
			return false;
		}

		private static int dataSize(List<PropertyItem> items)
		{
			int size = 0;
			foreach (PropertyItem item in items)
			{
				if (item.Value.Length > 4)
				{
					size += (item.Value.Length + 1) & ~1;
				}
			}
			return size;
		}

		/// <summary>
		/// One directory, its entries sorted by tag, with the values over 4 bytes right after it.
		/// A non-zero gpsOffset adds the pointer to the GPS directory.
		/// </summary>
		private static void writeIfd(BinaryWriter w, List<PropertyItem> items, int gpsOffset)
		{
			items.Sort((a, b) => a.Id.CompareTo(b.Id));
			int count = items.Count + (gpsOffset > 0 ? 1 : 0);
			int data = (int)w.BaseStream.Position + 2 + count * 12 + 4;
			List<byte[]> values = new List<byte[]>();
			w.Write((ushort)count);
			foreach (PropertyItem item in items)
			{
				w.Write((ushort)item.Id);
				w.Write((ushort)item.Type);
				w.Write((uint)(item.Value.Length / typeSize(item.Type)));
				if (item.Value.Length > 4)
				{
					w.Write((uint)data);
					data += (item.Value.Length + 1) & ~1;
					values.Add(item.Value);
				}
				else
				{
					byte[] inline = new byte[4];
					item.Value.CopyTo(inline, 0);
					w.Write(inline);
				}
			}
			if (gpsOffset > 0)
			{
				w.Write((ushort)0x8825);
				w.Write((ushort)4);
				w.Write(1u);
				w.Write((uint)gpsOffset);
			}
			w.Write(0u);
			foreach (byte[] value in values)
			{
				w.Write(value);
				if (value.Length % 2 == 1)
				{
					w.Write((byte)0);
				}
			}
		}

		private static int typeSize(short type)
		{
			switch (type)
			{
				case 3:
					return 2;
				case 4:
				case 9:
					return 4;
				case 5:
				case 10:
					return 8;
				default:
					return 1;
			}
		}
	}
}
