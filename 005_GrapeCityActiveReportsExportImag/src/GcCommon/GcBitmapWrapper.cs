/*
 * Managed bitmap back end for BitmapGenerator. Create sizes a GcBitmap from page twips and DPI,
 * licenses it and opens graphics with the background colour. Load reads images from streams, and
 * Save writes the bitmap as GIF, PNG, JPEG or BMP.
 */
namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
    using System;
    using System.Drawing;
    using System.IO;
    using ActiveReports.Drawing.Core;
    using Documents.Drawing;
    using Documents.Imaging;
    using Page;
    using Rendering.Tools;
    using ImageFormats = Page.ImageFormats;

    internal class GcBitmapWrapper : IGcBitmap
    {
        private const float TwipsInInch = 1440f;

        private readonly GcBitmap _bitmap;
        private readonly BitmapInfo _bitmapInfo;

        public static IImage Load(Stream stream)
        {
            // disposeSourceStream false leaves the stream open, so its owner is still responsible
            // for closing it.
            return Documents.Drawing.Image.FromStream(stream, disposeSourceStream: false);
        }

        public static IGcBitmap Create(BitmapInfo info, SizeF sizeTwips)
        {
            // Pixels are twips * DPI / 1440, truncated: 1500 twips at 96 DPI gives exactly 100
            // pixels, and 1510 twips gives 100.67, which is cut to 100.
            var pixels = new Size(
                (int)(sizeTwips.Width * info.DpiX / TwipsInInch),
                (int)(sizeTwips.Height * info.DpiY / TwipsInInch)
            );

            // The opaque flag is false only for a transparent background colour, such as the
            // Transparent default in the rendering settings.
            var bitmap = new GcBitmap(pixels.Width, pixels.Height, !info.BackgroundColor.IsTransparent(), info.DpiX, info.DpiY);

            bitmap.ApplyLicenseKey(BitmapGenerator.LicenseKey);

#pragma warning disable 618 // Type or member is obsolete
            var graphics = bitmap.CreateGraphics(info.BackgroundColor);
#pragma warning restore 618
            graphics.Renderer.Aliased = true;

            return new GcBitmapWrapper(bitmap, graphics, info);
        }

        private GcBitmapWrapper(GcBitmap bitmap, GcBitmapGraphics graphics, BitmapInfo info)
        {
            _bitmap = bitmap;
            Graphics = graphics;
            _bitmapInfo = info;
        }

        public void Dispose() => _bitmap.Dispose();

        public GcGraphics Graphics { get; }

        public void Save(Stream outputStream, ImageFormats format)
        {
            switch (format)
            {
                case ImageFormats.Gif:
                    _bitmap.SaveAsGif(outputStream);
                    break;
                case ImageFormats.Png:
                    _bitmap.SaveAsPng(outputStream);
                    break;
                case ImageFormats.Jpeg:
                    // JPEG is the only format that takes the quality setting from BitmapInfo.
                    _bitmap.SaveAsJpeg(outputStream, quality: _bitmapInfo.JpegQuality);
                    break;
                case ImageFormats.Bmp:
                    _bitmap.SaveAsBmp(outputStream);
                    break;
                default:
                    // Any other format, TIFF included, is rejected here.
                    throw new ArgumentOutOfRangeException(nameof(format), format, "Unsupported image type");
            }
        }
    }
}
