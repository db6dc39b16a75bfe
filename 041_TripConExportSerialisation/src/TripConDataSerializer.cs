/*
 * Turns a TripConDataExport tree into indented UTF-8 XML plus a gzip copy of those bytes, and
 * reads exports back from an XML string, a gzip byte array or a gzip file. Serialization and every
 * reader build an XmlSerializer for TripConDataExport, so the same attributes shape both
 * directions. The Decompress overloads stop at the XML text, which getTripConData can then parse,
 * while the Decompress2 overloads gunzip and deserialize in one step. No state is shared between
 * calls.
 */
using System;
using System.IO;
using System.Xml;
using System.Text;
using System.CodeDom;

using System.Xml.Serialization;

namespace TripConExportSerialisation
{
    /// <summary>
    /// Serialisation of the TripCon Database, based on the TripConDataExport
    /// </summary>
    public class TripConDataSerializer
    {
        /// <summary>
        /// Returns both results through out parameters: the plain XML bytes and their gzip form,
        /// which Compress derives from the same array.
        /// </summary>
        public static void SerializeTripConDatabase(TripConDataExport tcdb, out byte[] utf8bytes, out byte[] compressed)
        {
            XmlSerializer serializer = new XmlSerializer(typeof(TripConDataExport));

            MemoryStream stream = new MemoryStream();
            // The parameterless UTF8Encoding emits no byte order mark, so the XML bytes start
            // directly with the declaration.
            UTF8Encoding utfencoding = new UTF8Encoding();
            
            // From microsoft-documentation, see http://msdn.microsoft.com/de-de/library/w1sw53ks(v=vs.80).aspx
            XmlTextWriter writer = new XmlTextWriter(stream, utfencoding);
            // Setting the Formatting to Indents causes the serialized output
            // to be written on multiple lines. In this case, the Indentation
            // is set to four spaces.
            writer.Formatting = Formatting.Indented;
            writer.Indentation = 4;
            serializer.Serialize(writer, tcdb);
            
            byte[] utf8bytearray = stream.ToArray();
            // The gzip copy is built from the finished XML array, so both outputs hold the same
            // document.
            byte[] compressedbytearray = Compress(utf8bytearray);

            utf8bytes = utf8bytearray;
            compressed = compressedbytearray;
        }

        private static byte[] Compress(byte[] input)
        {
            using (var result = new MemoryStream())
            {
                using(var compressionStream = new System.IO.Compression.GZipStream(result, System.IO.Compression.CompressionMode.Compress))
                {
                    compressionStream.Write(input, 0, input.Length);
                    // Closing the gzip stream writes its final block and footer into the
                    // MemoryStream; reading the array before this would give incomplete gzip data.
                    compressionStream.Close();
                    return result.ToArray();
                }
            }
        }

        public static TripConDataExport getTripConData(string xml)
        {
            
            XmlSerializer serializer = new XmlSerializer(typeof(TripConDataExport));

            TripConDataExport tcdb_test = null;
            // A null or empty string skips parsing and the method returns null.
            if (!String.IsNullOrEmpty(xml))
            {
                MemoryStream stream = new MemoryStream();
                StreamWriter streamwr = new StreamWriter(stream, Encoding.UTF8);
                streamwr.Write(xml);
                streamwr.Flush();

                // After Flush the position sits at the end of the written text, so it must be
                // rewound or the deserializer would find nothing to read.
                stream.Seek(0, SeekOrigin.Begin);

                tcdb_test = (TripConDataExport)serializer.Deserialize(stream);
                stream.Close();
            }

            return tcdb_test;
        }

        public static string Decompress( string filename)
        {
            string result = string.Empty;

            FileInfo fileInf = new FileInfo(filename);
            // A missing file yields an empty string rather than an exception.
            if (fileInf.Exists)
            {
                using (Stream stream = fileInf.OpenRead())
                {
                    // The buffer is sized to the whole file, so the compressed file is read into
                    // memory in one piece.
                    byte[] buffer = new byte[fileInf.Length];
                    stream.Read(buffer, 0, buffer.Length);
                    result = Decompress(buffer);
                }
            }
            return result;
        }

        public static string Decompress(byte[] input)
        {
            using (var source = new MemoryStream(input))
            {
                using (var uncompressionStream = new System.IO.Compression.GZipStream(source, System.IO.Compression.CompressionMode.Decompress))
                {
                    using (var streamRead = new StreamReader(uncompressionStream, Encoding.UTF8))
                    {
    	                // The gunzipped bytes are decoded as UTF-8 text, matching the encoding
    	                // used when serializing.
    	                return streamRead.ReadToEnd();
                    }
                }
            }
        }

        public static TripConDataExport Decompress2(string filename)
        {
            TripConDataExport result = null;
            
            FileInfo fileInf = new FileInfo(filename);
            // A missing file yields null.
            if (fileInf.Exists)
            {
                byte[] buffer = new byte[fileInf.Length];
                using (Stream stream = fileInf.OpenRead())
                {
                    stream.Read(buffer, 0, buffer.Length);
                }
                result = Decompress2(buffer);
            }
            return result;
        }

        public static TripConDataExport Decompress2(byte[] input)
        {
            using (var source = new MemoryStream(input))
            {
                using (var uncompressionStream = new System.IO.Compression.GZipStream(source, System.IO.Compression.CompressionMode.Decompress))
                {
                    using (var streamRead = new StreamReader(uncompressionStream, Encoding.UTF8))
                    {
                        
                        XmlSerializer xmlSrlz = new XmlSerializer(typeof(TripConDataExport));
                        // The serializer reads straight from the gzip stream beneath the reader,
                        // so the XML declaration decides the text encoding.
                        return (TripConDataExport)xmlSrlz.Deserialize(streamRead.BaseStream);
                    }
                }
            }
        }
    }
}
