// Stand-in for the imaging library's drawing surface: only the members that 005 calls, plus the plain
// drawing call that the stand-in report engine draws its pages with.
using System;
using System.IO;
using GrapeCity.Documents.Imaging;

namespace GrapeCity.Documents.Drawing
{
    /// <summary>A decoded picture.</summary>
    public interface IImage : IDisposable
    {
    }

    public static class Image
    {
        /// <summary>Decodes a PNG, JPEG, GIF, BMP or TIFF picture.</summary>
        public static IImage FromStream(Stream stream, bool disposeSourceStream = true)
        {
            try
            {
                return new GcBitmap(SixLabors.ImageSharp.Image.Load<SixLabors.ImageSharp.PixelFormats.Rgba32>(stream));
            }
            finally
            {
                if (disposeSourceStream)
                    stream.Dispose();
            }
        }
    }

    /// <summary>Draws on a bitmap; coordinates are in pixels of that bitmap.</summary>
    public abstract class GcGraphics
    {
        protected GcGraphics(float dpiX, float dpiY)
        {
            DpiX = dpiX;
            DpiY = dpiY;
        }

        public float DpiX { get; }

        public float DpiY { get; }

        public abstract void FillRectangle(System.Drawing.RectangleF rect, System.Drawing.Color color);
    }
}
