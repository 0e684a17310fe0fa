/*
 * Writes report pages as frames of one TIFF file through the WIC TIFF writer. The base class
 * creates the writer once in Init and calls AppendFrame to start a page bitmap with aliased
 * Direct2D graphics. Before the next page and on Dispose, it calls CompletePage to release the
 * graphics, append the bitmap (converted to 1 bpp for CCITT), and free it. The _bitmap field holds
 * the page in progress between these calls.
 */
using System;
using System.Drawing;
using System.IO;

namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
	using Rendering.Export;
	using Documents.Drawing;
	using Export.Image.Page;
	using Core;
	using Drawing.Core;
	using Extensibility.Rendering;
	using Rendering.Image;
	using Rendering.Tools;

	/// <summary>
	/// Builds a multi-frame TIFF file, where each frame represents a report page.
	/// </summary>
	internal class WicTiffGenerator : TiffGeneratorBase<Documents.Imaging.Windows.GcWicTiffWriter>
	{
		/// <summary>
		/// Null before the first page and after each CompletePage, so CompletePage does nothing
		/// when no page is open.
		/// </summary>
		private Documents.Imaging.Windows.GcWicBitmap _bitmap;

		public WicTiffGenerator(TiffInfo info, Func<int, Stream> streamProvider, IRenderersFactory renderersFactory, IFontsFactory fonts, IImageConverterService converterService, LineBreakingAlgorithm lineBreaking)
			: base(info, streamProvider, renderersFactory, fonts, converterService, lineBreaking)
		{
		}

		protected override void CompletePage(Documents.Imaging.Windows.GcWicTiffWriter writer)
		{
			if (_bitmap == null)
			{
				return;
			}

			// Drawing on the page ends here, before its pixels are converted or appended.
			_bitmap.Graphics.Dispose();
			if (_info.Compression == TiffCompressionType.Ccitt3)
			{
				// CCITT needs bilevel data. Without dithering the page converts straight to 1 bpp;
				// with dithering it converts to 1 bpp using an ordered 4×4 dither.
				var converter = !_info.Dithering
					? new Documents.Imaging.Windows.FormatConverter(Documents.Imaging.Windows.WicPixelFormat.Format1bppIndexed) {DitherType = Documents.Imaging.Windows.WicDitherType.None}
					: new Documents.Imaging.Windows.FormatConverter(Documents.Imaging.Windows.WicPixelFormat.Format1bppIndexed) {DitherType = Documents.Imaging.Windows.WicDitherType.Ordered4x4};


				// The converted 1 bpp copy is disposed as soon as it is appended. The source
				// bitmap is freed below.
				using (var transformed = _bitmap.Transform(converter))
				{
					writer.AppendFrame(transformed);
				}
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
			return new Documents.Imaging.Windows.GcWicBitmap(stream);
		}

		protected override Documents.Imaging.Windows.GcWicTiffWriter CreateWriter(Stream stream)
		{
			var writer = new Documents.Imaging.Windows.GcWicTiffWriter(stream, false);
			writer.ApplyLicenseKey("YOUR-LICENSE-KEY");
			// The compression level is fixed at 1 for every frame.
			writer.CompressionLevel = 1f;
			// The WIC method is looked up by the TiffCompressionType member name, ignoring case. A
			// name with no matching member makes Enum.Parse throw ArgumentException.
			writer.CompressionMethod = (Documents.Imaging.Windows.WicTiffCompression) (Enum.Parse(typeof(Documents.Imaging.Windows.WicTiffCompression), _info.Compression.ToString(), true));
			return writer;
		}

		protected override GcGraphics AppendFrame(SizeF sizeTwips)
		{
			// Twips become pixels at the target DPI, truncated by the cast. For example, an 8640
			// twip (6 inch) width at 200 DPI gives 1200 pixels.
			var size = new Size((int) (sizeTwips.Width * _info.DpiX / TwipsInInch), (int) (sizeTwips.Height * _info.DpiY / TwipsInInch));
			// The bitmap is opaque only when the background color is not transparent.
			_bitmap = new Documents.Imaging.Windows.GcWicBitmap(size.Width, size.Height, !_info.BackgroundColor.IsTransparent(), _info.DpiX, _info.DpiY);
			_bitmap.ApplyLicenseKey("YOUR-LICENSE-KEY");
			var graph = _bitmap.CreateGraphics(_info.BackgroundColor);
			graph.RenderTarget.SetAntialiasMode(Documents.DX.Direct2D.AntialiasMode.Aliased);
			return graph;
		}
	}
}
