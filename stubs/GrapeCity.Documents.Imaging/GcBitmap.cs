// Stand-in for the imaging library's bitmap: pixels are held by ImageSharp, which also encodes them.
using System;
using System.IO;
using SixLabors.ImageSharp;
using SixLabors.ImageSharp.Formats.Bmp;
using SixLabors.ImageSharp.Formats.Gif;
using SixLabors.ImageSharp.Formats.Jpeg;
using SixLabors.ImageSharp.Formats.Png;
using SixLabors.ImageSharp.Metadata;
using SixLabors.ImageSharp.PixelFormats;
using SixLabors.ImageSharp.Processing;

namespace GrapeCity.Documents.Imaging
{
    public enum DitheringMethod
    {
        None,
        FloydSteinberg
    }

    public class GcBitmap : Drawing.IImage
    {
        /// <param name="opaque">An opaque bitmap is saved without an alpha channel where the format has one.</param>
        /// <param name="premultiplied">Taken as the caller gives it; the stand-in always keeps straight alpha.</param>
        public GcBitmap(int width, int height, bool opaque, float dpiX, float dpiY, bool premultiplied = false)
            : this(new Image<Rgba32>(width, height))
        {
            Opaque = opaque;
            Pixels.Metadata.ResolutionUnits = PixelResolutionUnit.PixelsPerInch;
            Pixels.Metadata.HorizontalResolution = dpiX;
            Pixels.Metadata.VerticalResolution = dpiY;
        }

        internal GcBitmap(Image<Rgba32> pixels) => Pixels = pixels;

        internal Image<Rgba32> Pixels { get; }

        public bool Opaque { get; }

        /// <summary>
        /// The stand-in holds no licence check of its own and takes no key as valid: the key is not kept, and
        /// the bitmap draws and saves as it would unlicensed.
        /// </summary>
        public void ApplyLicenseKey(string key)
        {
        }

        /// <summary>Makes a graphics for this bitmap and fills the whole bitmap with the background.</summary>
        public GcBitmapGraphics CreateGraphics(System.Drawing.Color background)
        {
            var graphics = new GcBitmapGraphics(this);
            graphics.FillRectangle(new System.Drawing.RectangleF(0, 0, Pixels.Width, Pixels.Height), background);
            return graphics;
        }

        public void SaveAsPng(Stream stream) =>
            Pixels.SaveAsPng(stream, new PngEncoder { ColorType = Opaque ? PngColorType.Rgb : PngColorType.RgbWithAlpha });

        public void SaveAsJpeg(Stream stream, int quality) =>
            Pixels.SaveAsJpeg(stream, new JpegEncoder { Quality = Math.Clamp(quality, 1, 100) });

        public void SaveAsGif(Stream stream) => Pixels.SaveAsGif(stream, new GifEncoder());

        public void SaveAsBmp(Stream stream) => Pixels.SaveAsBmp(stream, new BmpEncoder());

        /// <summary>
        /// Reduces the colours to 2^bitsPerPixel. The stand-in does 1 bit only: black and white, laid on white
        /// paper first, by threshold or by dithering.
        /// </summary>
        public void ShrinkARGBFormat(int bitsPerPixel, DitheringMethod dithering)
        {
            if (bitsPerPixel != 1)
                throw new NotSupportedException("The stand-in shrinks to 1 bit per pixel only.");
            Pixels.Mutate(x =>
            {
                x.BackgroundColor(Color.White);
                if (dithering == DitheringMethod.FloydSteinberg)
                    x.BinaryDither(KnownDitherings.FloydSteinberg);
                else
                    x.BinaryThreshold(0.5f);
            });
        }

        /// <summary>A copy with one bit per pixel: each pixel is black or white.</summary>
        public BilevelBitmap ToBilevelBitmap()
        {
            var bilevel = Pixels.CloneAs<L8>();
            bilevel.Mutate(x => x.BinaryThreshold(0.5f));
            return new BilevelBitmap(bilevel);
        }

        public void Dispose() => Pixels.Dispose();
    }

    /// <summary>A black-and-white picture, as a TIFF frame takes it.</summary>
    public sealed class BilevelBitmap
    {
        internal BilevelBitmap(Image<L8> pixels) => Pixels = pixels;

        internal Image<L8> Pixels { get; }
    }

    public sealed class GcBitmapGraphics : Drawing.GcGraphics
    {
        private readonly GcBitmap _bitmap;

        internal GcBitmapGraphics(GcBitmap bitmap)
            : base((float)bitmap.Pixels.Metadata.HorizontalResolution, (float)bitmap.Pixels.Metadata.VerticalResolution)
        {
            _bitmap = bitmap;
        }

        public RenderSettings Renderer { get; } = new RenderSettings();

        /// <summary>Sets every pixel whose centre lies in the rectangle (clipped to the bitmap) to the colour.</summary>
        public override void FillRectangle(System.Drawing.RectangleF rect, System.Drawing.Color color)
        {
            var pixel = new Rgba32(color.R, color.G, color.B, color.A);
            var left = Math.Max(0, (int)Math.Round(rect.Left));
            var right = Math.Min(_bitmap.Pixels.Width, (int)Math.Round(rect.Right));
            var top = Math.Max(0, (int)Math.Round(rect.Top));
            var bottom = Math.Min(_bitmap.Pixels.Height, (int)Math.Round(rect.Bottom));
            if (left >= right)
                return;
            _bitmap.Pixels.ProcessPixelRows(rows =>
            {
                for (var y = top; y < bottom; y++)
                    rows.GetRowSpan(y).Slice(left, right - left).Fill(pixel);
            });
        }

        public sealed class RenderSettings
        {
            /// <summary>Hard edges; the stand-in draws pixel-aligned rectangles only, so its edges are always hard.</summary>
            public bool Aliased { get; set; }
        }
    }
}
