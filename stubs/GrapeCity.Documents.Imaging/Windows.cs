// Stand-in for the imaging library's Windows (WIC and Direct2D) side. This stand-in has no WIC: IsSupported
// says so, the bitmaps and writers can't be made, and 005 takes its portable path on every system.
using System;
using System.IO;
using GrapeCity.Documents.Drawing;

namespace GrapeCity.Documents.Imaging.Windows
{
    public enum WicPixelFormat
    {
        Format1bppIndexed
    }

    public enum WicDitherType
    {
        None,
        Ordered4x4
    }

    public enum WicTiffCompression
    {
        None,
        Ccitt3,
        Rle,
        Lzw
    }

    public sealed class JpegOptions
    {
        public float ImageQuality { get; set; }
    }

    public sealed class FormatConverter
    {
        public FormatConverter(WicPixelFormat format)
        {
        }

        public WicDitherType DitherType { get; set; }
    }

    public sealed class GcWicBitmap : IImage
    {
        /// <summary>
        /// This stub gives false on every system, Windows included, unlike the library, where it
        /// reports whether the running system offers WIC.
        /// </summary>
        public static bool IsSupported => false;

        public static bool GraphicsSupported => false;

        public GcWicBitmap(Stream stream) => throw NoWic();

        public GcWicBitmap(int width, int height, bool opaque, float dpiX, float dpiY) => throw NoWic();

        public GcWicBitmapGraphics Graphics => throw NoWic();

        public void ApplyLicenseKey(string key) => throw NoWic();

        public GcWicBitmapGraphics CreateGraphics(System.Drawing.Color background) => throw NoWic();

        public GcWicBitmap Transform(FormatConverter converter) => throw NoWic();

        public void SaveAsPng(Stream stream) => throw NoWic();

        public void SaveAsGif(Stream stream) => throw NoWic();

        public void SaveAsBmp(Stream stream) => throw NoWic();

        public void SaveAsJpeg(Stream stream, JpegOptions options) => throw NoWic();

        public void Dispose() => throw NoWic();

        internal static PlatformNotSupportedException NoWic() => new("The stand-in imaging library has no WIC.");
    }

    public sealed class GcWicBitmapGraphics : GcGraphics, IDisposable
    {
        private GcWicBitmapGraphics() : base(0, 0) => throw GcWicBitmap.NoWic();

        public WicRenderTarget RenderTarget => throw GcWicBitmap.NoWic();

        public override void FillRectangle(System.Drawing.RectangleF rect, System.Drawing.Color color) => throw GcWicBitmap.NoWic();

        public void Dispose() => throw GcWicBitmap.NoWic();
    }

    public sealed class WicRenderTarget
    {
        private WicRenderTarget() => throw GcWicBitmap.NoWic();

        public void SetAntialiasMode(DX.Direct2D.AntialiasMode mode) => throw GcWicBitmap.NoWic();
    }

    public sealed class GcWicTiffWriter : IDisposable
    {
        public GcWicTiffWriter(Stream stream, bool leaveOpen) => throw GcWicBitmap.NoWic();

        public float CompressionLevel { get; set; }

        public WicTiffCompression CompressionMethod { get; set; }

        public void ApplyLicenseKey(string key) => throw GcWicBitmap.NoWic();

        public void AppendFrame(GcWicBitmap bitmap) => throw GcWicBitmap.NoWic();

        public void Dispose() => throw GcWicBitmap.NoWic();
    }
}

namespace GrapeCity.Documents.DX.Direct2D
{
    public enum AntialiasMode
    {
        Aliased
    }
}
