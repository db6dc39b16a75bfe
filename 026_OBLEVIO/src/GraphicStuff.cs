/*
 * Image helpers for storing pictures at a bounded size. The stream overload of ShrinkImage decodes
 * the data and hands it to CenterImage, which fits it onto a 320x240 PNG canvas with a transparent
 * background. The Bitmap overload re-encodes a JPEG over and over, first scaling down to a size
 * tier chosen from the limit and then lowering quality, until the result fits. DisposeObject is
 * the shared cleanup for bitmaps, graphics and streams, and GetEncoderInfo supplies the JPEG
 * codec.
 */
using System.IO;
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Reflection;

namespace OBLEVIO
{
    public class GraphicStuff
    {
        /// <summary>
        /// Alpha is 0, so the bars CenterImage leaves around a scaled picture are transparent in
        /// the saved PNG.
        /// </summary>
        internal static Color bgcolor = Color.FromArgb(0, 222, 229, 237);

        /// <summary>
        /// Null is ignored. If the runtime type has a public parameterless Close, it is called
        /// first. A failing Close is shown in a message box, but Dispose and the forced collections
        /// still run in finally.
        /// </summary>
        public static void DisposeObject(IDisposable obj)
        {
            if (obj != null)
            {
                try
                {
                    var closeMethod = obj.GetType().GetMethod("Close", new Type[0]);

                    if (closeMethod != null)
                    {
                        closeMethod.Invoke(obj, null);
                    }
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.ToString());
                }
                finally
                {
                    obj.Dispose();
                    GC.SuppressFinalize(obj);
                    GC.Collect();
                    GC.Collect();
                    GC.Collect();
                }
            }
        }

        /// <summary>
        /// Null or empty input returns an empty stream rather than null; otherwise the result is
        /// CenterImage's PNG.
        /// </summary>
        public static MemoryStream ShrinkImage(MemoryStream data, int MaxSize_kb)
        {
            MemoryStream result = null;

            if (data != null && data.Length > 0)
            {
                using (var img = (Bitmap)GetImageFromStream(data))
                {
                    result = CenterImage(img);
                }
            }
            else
            {
                result = new MemoryStream();
            }

            return result;
        }

        /// <summary>
        /// Returns null when the stream is null or cannot be decoded, because every exception from
        /// Image.FromStream is swallowed.
        /// </summary>
        public static Image GetImageFromStream(Stream str)
        {
            Image img = null;

            if (str != null)
            {
                try
                {
                    img = Image.FromStream(str);
                }
                catch (Exception) { }
            }

            return img;
        }

        /// <summary>
        /// Returns a JPEG that fits within MaxSize_kb when it can. A null bmp gives an empty
        /// stream. If an exception occurs, it is written to the console and result stays empty,
        /// because result is only filled once an encoding is accepted.
        /// </summary>
        public static MemoryStream ShrinkImage(Bitmap bmp, int MaxSize_kb)
        {
            var result = new MemoryStream();

            if (bmp != null)
            {
                Bitmap imgNew = null;
                int intWidth = 0;
                int intHeight = 0;
                bool blnIsSmaller = false;

                intWidth = bmp.Width;
                intHeight = bmp.Height;

                // Quality starts at 100 and drops in steps of 5. Once it reaches 20 the size check
                // no longer applies, so the loop ends with that encoding.
                long int_Quality = Convert.ToInt64(100);
                MemoryStream mMemoryStream = null;

                try
                {

                    // Each pass redraws from the original bmp at the current size, with the aspect
                    // ratio taken from bmp. Repeated resizes therefore keep the source
                    // proportions.
                    do
                    {
                        // remember aspect ratio
                        double dblAspect = (double)bmp.Width / bmp.Height;

                        //---------------------------------------------------[Create new Image]

                        DisposeObject(imgNew);
                        // 24bpp has no alpha channel, so the white clear shows wherever the source
                        // is transparent.
                        imgNew = new Bitmap(intWidth, intHeight, PixelFormat.Format24bppRgb);
                        var objBitmap = Graphics.FromImage(imgNew);

                        objBitmap.Clear(Color.White);

                        objBitmap.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality;
                        objBitmap.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;

                        objBitmap.DrawImage(bmp, 0, 0, intWidth, intHeight);

                        DisposeObject(objBitmap);

                        //---------------------------------------------------[Set Encoder ]

                        ImageCodecInfo myImageCodecInfo = null;
                        System.Drawing.Imaging.Encoder myEncoder = null;
                        EncoderParameters myEncoderParameters = null;

                        myImageCodecInfo = GetEncoderInfo("image/jpeg");
                        myEncoder = System.Drawing.Imaging.Encoder.Quality;
                        myEncoderParameters = new EncoderParameters(1);

                        var myEncoderParameter = new EncoderParameter(myEncoder, int_Quality);
                        myEncoderParameters.Param[0] = myEncoderParameter;

                        DisposeObject(mMemoryStream);
                        mMemoryStream = new MemoryStream();
                        // After Save, Position equals the encoded length in bytes, and the size
                        // check reads that value.
                        imgNew.Save(mMemoryStream, myImageCodecInfo, myEncoderParameters);

                        // Integer division rounds down, so 150.9 KB counts as 150 and passes a
                        // limit of 150. A limit of 0 or less accepts the first encoding, made at
                        // quality 100.
                        if (MaxSize_kb > 0 && (mMemoryStream.Position / 1024) > MaxSize_kb && int_Quality > 20)
                        {
                            // The limit picks a tier: 100 KB or more allows 1024x768, 75 to 99 KB
                            // allows 640x480, and anything lower allows 320x240. An image is
                            // resized only when it is larger than the tier in both dimensions;
                            // otherwise quality drops. Example: 2000x1500 with limit 150 becomes
                            // 1024x768, then quality goes 100, 95 and so on until the file fits or
                            // quality is 20.
                            if (MaxSize_kb >= 100)
                            {
                                if (intWidth > 1024 && intHeight > 768)
                                {
                                    // Landscape fixes the width. Portrait or square fixes the
                                    // height instead, so 1500x2000 becomes 576x768.
                                    if (bmp.Width > bmp.Height)
                                    {
                                        intWidth = 1024;
                                        intHeight = Convert.ToInt32(intWidth / dblAspect);
                                    }
                                    else
                                    {
                                        intHeight = 768;
                                        intWidth = Convert.ToInt32(intHeight * dblAspect);
                                    }
                                }
                                else
                                {
                                    int_Quality = int_Quality - 5;
                                }

                            }
                            else if (MaxSize_kb >= 75)
                            {
                                if (intWidth > 640 && intHeight > 480)
                                {
                                    if (bmp.Width > bmp.Height)
                                    {
                                        intWidth = 640;
                                        intHeight = Convert.ToInt32(intWidth / dblAspect);
                                    }
                                    else
                                    {
                                        intHeight = 480;
                                        intWidth = Convert.ToInt32(intHeight * dblAspect);
                                    }
                                }
                                else
                                {
                                    int_Quality = int_Quality - 5;
                                }
                            }
                            else
                            {
                                if (intWidth > 320 && intHeight > 240)
                                {
                                    if (bmp.Width > bmp.Height)
                                    {
                                        intWidth = 320;
                                        intHeight = Convert.ToInt32(intWidth / dblAspect);
                                    }
                                    else
                                    {
                                        intHeight = 240;
                                        intWidth = Convert.ToInt32(intHeight * dblAspect);
                                    }
                                }
                                else
                                {
                                    int_Quality = int_Quality - 5;
                                }

                            }
                        }
                        else
                        {
                            // Only the accepted encoding is copied into result; the working stream
                            // is disposed in finally.
                            blnIsSmaller = true;
                            mMemoryStream.WriteTo(result);
                        }

                    } while (!blnIsSmaller);

                }
                catch (Exception vErrObj)
                {
                    // Reports the size reached when the failure happened.
                    Console.WriteLine($"ShrinkImage ({intWidth}x{intHeight})\n{vErrObj}");
                }
                finally
                {
                    DisposeObject(imgNew);
                    imgNew = null;

                    DisposeObject(mMemoryStream);
                    mMemoryStream = null;
                }
            }

            return result;
        }

        /// <summary>
        /// Linear search over the installed GDI+ encoders by MIME type; returns null if none
        /// matches.
        /// </summary>
        private static ImageCodecInfo GetEncoderInfo(string MimeType)
        {
            var encoders = ImageCodecInfo.GetImageEncoders();
            for (int i = 0; i < encoders.Length; i++)
            {
                if (encoders[i].MimeType == MimeType)
                {
                    return encoders[i];
                }
            }

            return null;
        }

        private static MemoryStream CenterImage(Bitmap pic)
        {
            // The constant is 0, so the canvas is 320x240.
            const int HI_RESOLUTION = 0;

            var result = new MemoryStream();
            int Width = (HI_RESOLUTION == 1) ? 640 : 320;
            int Hight = 240;

            using (Bitmap newPic = new Bitmap(Width, Hight))
            {

                using (Graphics gr = Graphics.FromImage(newPic))
                {
                    gr.Clear(bgcolor);

                    // Only images larger than the canvas in either dimension are scaled; smaller
                    // ones are drawn at their own size.
                    if ((pic.Width > Width) || (pic.Height > Hight))
                    {
                        // The side that limits the fit fills the canvas. Example: 640x480 gives height
                        // 320*0.75=240 at y 0, so the bars are zero.
                        if ((float)pic.Width / (float)pic.Height >= (float)Width / (float)Hight)
                        {

                            float tempVar = (float)pic.Height / (float)pic.Width;

                            float newHight = Width * tempVar;
                            float newX = 0f;
                            float newY = (Hight - newHight) / 2f;
                            RectangleF newSize = new RectangleF(newX, newY, Width, newHight);

                            GraphicsUnit units = GraphicsUnit.Pixel;
                            gr.DrawImage(pic, newSize, pic.GetBounds(ref units), GraphicsUnit.Pixel);
                        }
                        else
                        {
                            // For images taller than 4:3, the height fills 240 and the width
                            // scales: 300x600 gives width 120 at x 100.
                            float tempVar = (float)pic.Width / (float)pic.Height;

                            float newWidth = Hight * tempVar;
                            float newX = (Width - newWidth) / 2f;
                            float newY = 0f;
                            RectangleF newSize = new RectangleF(newX, newY, newWidth, Hight);

                            GraphicsUnit units = GraphicsUnit.Pixel;
                            gr.DrawImage(pic, newSize, pic.GetBounds(ref units), GraphicsUnit.Pixel);
                        }
                    }
                    else
                    {
                        // Integer halves centre the image, so 100x50 is placed at (110, 95).
                        Point CenterIs = new Point((Width - pic.Width) / 2, (Hight - pic.Height) / 2);
                        gr.DrawImageUnscaled(pic, CenterIs);
                    }
                }
                // PNG keeps the transparent background. The returned stream is left positioned at
                // its end.
                newPic.Save(result, ImageFormat.Png);
            }

            return result;
        }
    }
}
