/*
 * Renders one report page into a Windows Imaging Component bitmap and saves it as GIF, PNG, JPEG
 * or BMP. Create sizes the bitmap from the page's twips and the DPI, opens aliased graphics filled
 * with the background color, and wraps both together with the settings. Callers draw through
 * Graphics, then call Save and Dispose. Load decodes embedded images with the same bitmap type.
 */
using System;
using System.Drawing;
using System.IO;

namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
	using Documents.Drawing;
	using Documents.Imaging;
	using Export.Image.Page;
	using Rendering.Tools;

	internal struct BitmapInfo
	{
		public Color BackgroundColor;
		public float DpiX;
		public float DpiY;
		/// <summary>
		/// Read only for JPEG output. Save divides it by 100, so 75 becomes a quality of 0.75.
		/// </summary>
		public int JpegQuality;
		public ImageFormats Format;
	}

	internal interface IGcBitmap : IDisposable
	{
		GcGraphics Graphics { get; }
		void Save(Stream outStream, ImageFormats format);
	}

	internal class GcWicBitmapWrapper : IGcBitmap
	{
		private const float TwipsInInch = 1440f;
		private readonly Documents.Imaging.Windows.GcWicBitmap _bitmap;
		private readonly BitmapInfo _bitmapInfo;

		public static IImage Load(Stream stream)
		{
			return new Documents.Imaging.Windows.GcWicBitmap(stream);
		}

		public static IGcBitmap Create(BitmapInfo info, SizeF sizeTwips)
		{
			// Uses the same twip-to-pixel conversion as the TIFF generators, truncated. For
			// example, 14400 twips at 150 DPI gives 1500 pixels.
			var size = new Size((int) (sizeTwips.Width * info.DpiX / TwipsInInch), (int) (sizeTwips.Height * info.DpiY / TwipsInInch));
			// The bitmap is opaque only when the background color is not transparent.
			var bitmap = new Documents.Imaging.Windows.GcWicBitmap(size.Width, size.Height, !info.BackgroundColor.IsTransparent(), info.DpiX, info.DpiY);
			bitmap.ApplyLicenseKey("YOUR-LICENSE-KEY");
			var graph = bitmap.CreateGraphics(info.BackgroundColor);
			graph.RenderTarget.SetAntialiasMode(Documents.DX.Direct2D.AntialiasMode.Aliased);
			return new GcWicBitmapWrapper(bitmap, graph, info);
		}

		private GcWicBitmapWrapper(Documents.Imaging.Windows.GcWicBitmap bitmap, Documents.Imaging.Windows.GcWicBitmapGraphics graphics, BitmapInfo info)
		{
			_bitmap = bitmap;
			Graphics = graphics;
			_bitmapInfo = info;
		}

		public void Dispose()
		{
			_bitmap.Dispose();
		}

		public GcGraphics Graphics { get; }

		public void Save(Stream outputStream, ImageFormats format)
		{
			switch (format)
			{
				case ImageFormats.Gif:
					_bitmap.SaveAsGif(outputStream);
					return;
				case ImageFormats.Png:
					_bitmap.SaveAsPng(outputStream);
					return;
				case ImageFormats.Jpeg:
					var option = new Documents.Imaging.Windows.JpegOptions() {ImageQuality = _bitmapInfo.JpegQuality / 100f};
					_bitmap.SaveAsJpeg(outputStream, option);
					return;
				case ImageFormats.Bmp:
					_bitmap.SaveAsBmp(outputStream);
					return;
				default:
					// Tiff and None are not handled here and raise ArgumentOutOfRangeException.
					throw new ArgumentOutOfRangeException(nameof(format), format, "Unsupported image type");
			}
		}
	}
}
