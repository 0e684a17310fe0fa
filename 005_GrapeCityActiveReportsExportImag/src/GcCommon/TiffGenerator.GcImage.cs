/*
 * Writes report pages as frames of one TIFF file through a GcTiffWriter, drawing each page into a
 * GcBitmap. The base class calls CreateWriter once in Init. It calls AppendFrame at the start of
 * each page to allocate a bitmap sized from the page's twips and the DPI. It calls CompletePage
 * before the next page and on Dispose to append that bitmap as a frame and free it. The single
 * _bitmap field holds the page in progress between these calls.
 */
namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
	using System;
	using System.Drawing;
	using System.IO;
	using Documents.Drawing;
	using Documents.Imaging;
	using Export.Image.Page;
	using Core;
	using Drawing.Core;
	using Rendering.Export;
	using Rendering.Image;
	using Rendering.Tools;

	/// <summary>
	/// Builds a multi-frame TIFF file, where each frame represents a report page.
	/// </summary>
	internal class TiffGenerator : TiffGeneratorBase<GcTiffWriter>
	{
		/// <summary>
		/// The page currently being drawn. It is null before the first page and after each
		/// CompletePage, which lets CompletePage return early when no page is open.
		/// </summary>
		private GcBitmap _bitmap;

		public TiffGenerator(TiffInfo info, Func<int, Stream> streamProvider, Extensibility.Rendering.IRenderersFactory renderersFactory, IFontsFactory fonts, IImageConverterService converterService, LineBreakingAlgorithm lineBreaking)
			: base(info, streamProvider, renderersFactory, fonts, converterService, lineBreaking)
		{
		}

		protected override void CompletePage(GcTiffWriter writer)
		{
			if (_bitmap == null)
				return;

			// CCITT Group 3 stores only black and white. The page is reduced to one bit per pixel,
			// with Floyd–Steinberg error diffusion when Dithering is set, and is appended as a
			// bilevel bitmap.
			if (_info.Compression == TiffCompressionType.Ccitt3)
			{
				_bitmap.ShrinkARGBFormat(1, _info.Dithering ? DitheringMethod.FloydSteinberg : DitheringMethod.None);
				writer.AppendFrame(_bitmap.ToBilevelBitmap());
			}
			else
			{
				writer.AppendFrame(_bitmap);
			}

			_bitmap.Dispose();
			_bitmap = null;
		}

		protected override IImage Load(Stream stream)
		{
			return Documents.Drawing.Image.FromStream(stream);
		}

		protected override GcTiffWriter CreateWriter(Stream stream)
		{
			// Compression is set once in the default frame settings, so every appended frame uses
			// the same method.
			return new GcTiffWriter(stream) {DefaultFrameSettings = new TiffFrameSettings() {Compression = ConvertCompression(_info.Compression)}};
		}

		private TiffCompression ConvertCompression(TiffCompressionType compression)
		{
			switch (compression)
			{
				case TiffCompressionType.None:
					return TiffCompression.None;
				case TiffCompressionType.Ccitt3:
					return TiffCompression.CcittGroup3;
				// RLE requests map to TIFF PackBits, a run-length scheme.
				case TiffCompressionType.Rle:
					return TiffCompression.PackBits;
				case TiffCompressionType.Lzw:
					return TiffCompression.Lzw;
			}

			// Reached only for a value outside the four named members.
			throw new ArgumentOutOfRangeException(nameof(compression), compression, null);
		}

		protected override GcGraphics AppendFrame(SizeF sizeTwips)
		{
			// Twips become pixels at the target DPI, truncated by the cast. For example, a 12240 ×
			// 15840 twip Letter page at 96 DPI gives 816 × 1056 pixels.
			var size = new Size((int) (sizeTwips.Width * _info.DpiX / TwipsInInch), (int) (sizeTwips.Height * _info.DpiY / TwipsInInch));
			// The bitmap is opaque only when the background color is not transparent.
			_bitmap = new GcBitmap(size.Width, size.Height, !_info.BackgroundColor.IsTransparent(), _info.DpiX, _info.DpiY, false);
			_bitmap.ApplyLicenseKey("YOUR-LICENSE-KEY");
			var graph = _bitmap.CreateGraphics(_info.BackgroundColor);
			// Antialiasing is turned off for everything drawn on this page.
			graph.Renderer.Aliased = true;
			return graph;
		}
	}
}
