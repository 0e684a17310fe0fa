// Stand-in for the imaging library's multi-frame TIFF writer; ImageSharp encodes the file.
using System;
using System.IO;
using SixLabors.ImageSharp;
using SixLabors.ImageSharp.Formats.Tiff;
using SixLabors.ImageSharp.PixelFormats;

namespace GrapeCity.Documents.Imaging
{
    public enum TiffCompression
    {
        None,
        CcittGroup3,
        PackBits,
        Lzw
    }

    public sealed class TiffFrameSettings
    {
        public TiffCompression Compression { get; set; }
    }

    /// <summary>
    /// Gathers the frames and writes them as one TIFF file to the stream on Dispose. All frames take the size
    /// of the first one, and all take DefaultFrameSettings; the stream is left open.
    /// </summary>
    public sealed class GcTiffWriter : IDisposable
    {
        private readonly Stream _stream;
        private Image<Rgba32>? _frames;

        public GcTiffWriter(Stream stream) => _stream = stream;

        public TiffFrameSettings DefaultFrameSettings { get; set; } = new TiffFrameSettings();

        public void AppendFrame(GcBitmap bitmap) => Append(bitmap.Pixels.CloneAs<Rgba32>());

        public void AppendFrame(BilevelBitmap bitmap) => Append(bitmap.Pixels.CloneAs<Rgba32>());

        private void Append(Image<Rgba32> frame)
        {
            if (_frames == null)
            {
                _frames = frame;
                return;
            }

            using (frame)
                _frames.Frames.AddFrame(frame.Frames.RootFrame);
        }

        public void Dispose()
        {
            if (_frames == null)
                return;
            var compression = DefaultFrameSettings.Compression;
            _frames.SaveAsTiff(_stream, new TiffEncoder
            {
                Compression = compression switch
                {
                    TiffCompression.CcittGroup3 => SixLabors.ImageSharp.Formats.Tiff.Constants.TiffCompression.CcittGroup3Fax,
                    TiffCompression.PackBits => SixLabors.ImageSharp.Formats.Tiff.Constants.TiffCompression.PackBits,
                    TiffCompression.Lzw => SixLabors.ImageSharp.Formats.Tiff.Constants.TiffCompression.Lzw,
                    _ => SixLabors.ImageSharp.Formats.Tiff.Constants.TiffCompression.None
                },
                // CCITT Group 3 holds one bit per pixel.
                BitsPerPixel = compression == TiffCompression.CcittGroup3 ? TiffBitsPerPixel.Bit1 : null
            });
            _frames.Dispose();
            _frames = null;
        }
    }
}
