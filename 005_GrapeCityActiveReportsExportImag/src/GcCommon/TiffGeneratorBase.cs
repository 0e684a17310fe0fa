/*
 * Handles the report-generator side of TIFF export and leaves the imaging library to subclasses
 * through CreateWriter, AppendFrame, CompletePage and Load. Init must run first. It builds the
 * text metrics provider and the image manager, asks the stream provider for stream 1, and creates
 * the one writer that all pages share. Each RenderPage flushes the previous page through
 * CompletePage before drawing a new frame, so a page is written only when the next one starts.
 * Dispose writes the final page before closing the writer and stream. Link, bookmark, outline,
 * toggle and sorting calls are accepted and ignored.
 */
namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
	using System;
	using System.Drawing;
	using System.IO;
	using Rendering.Export;
	using Extensibility.Rendering.Components;
	using Drawing.Core;
	using Extensibility.Rendering;
	using Rendering.Image;
	using Rendering.Tools;

	/// <summary>
	/// Base for WicTiffGenerator and TiffGenerator
	/// </summary>
	internal abstract class TiffGeneratorBase<TWriter> : IGenerator
		where TWriter : IDisposable
	{
		/// <summary>
		/// Twips per inch. Pixel size is twips × DPI / 1440.
		/// </summary>
		protected const float TwipsInInch = 1440;
		protected readonly TiffInfo _info;
		private readonly Func<int, Stream> _streamProvider;
		private readonly IRenderersFactory _renderersFactory;
		private readonly IImageConverterService _converterService;
		private readonly LineBreakingAlgorithm _lineBreaking;
		/// <summary>
		/// Read only in Init to build the metrics provider, and cleared on Dispose.
		/// </summary>
		private IFontsFactory _fonts;
		/// <summary>
		/// Null until Init runs. It is exposed through MetricsProvider for text layout.
		/// </summary>
		private Drawing.ITextMetricsProvider _metricsProvider;
		private BitmapImageManager _images;
		private TWriter _writer;
		private Stream _stream;

		public TiffGeneratorBase(
			TiffInfo info, Func<int, Stream> streamProvider, IRenderersFactory renderersFactory, IFontsFactory fonts, IImageConverterService converterService, LineBreakingAlgorithm lineBreaking)
		{
			_info = info;
			_streamProvider = streamProvider;
			// A null factory falls back to the shared default instance.
			_renderersFactory = renderersFactory ?? Rendering.Tools.RenderersFactory.Instance;
			_converterService = converterService;
			_lineBreaking = lineBreaking;
			_fonts = fonts;
		}

		protected abstract TWriter CreateWriter(Stream stream);

		protected abstract GcGraphics AppendFrame(SizeF sizeTwips);

		protected abstract void CompletePage(TWriter writer);

		public virtual void Dispose()
		{
			// The last rendered page is still pending, so it must be appended before the writer is
			// disposed. Reversing this order would lose the final frame.
			CompletePage(_writer);
			_fonts = null;
			_metricsProvider = null;
			_writer.Dispose();
			_stream.Flush();
			_stream.Close();
			_stream.Dispose();

			// The image manager is created only in Init, so it is released only when present.
			if (_images != null)
			{
				_images.Dispose();
				_images = null;
			}
		}

		bool IGenerator.IsDelayedContentSupported => false;
		bool IGenerator.ProfessionalEdition => false;
		public InteractivityType InteractivitySupport => InteractivityType.None;
		public Drawing.ITextMetricsProvider MetricsProvider => _metricsProvider;
		public IRenderersFactory RenderersFactory => _renderersFactory;

		/// <summary>
		/// Writes the page before as a frame, then starts this page's frame and draws on it; Dispose writes
		/// the last one.
		/// </summary>
		void IGenerator.RenderPage(int pageNumber, SizeF sizeTwips, Action<GcGraphics> drawPage)
		{
			// On the first page no bitmap exists yet, so this call returns without writing
			// anything.
			CompleteCurrentPage();
			drawPage(AppendFrame(sizeTwips));
		}

		void IGenerator.Init(IReport report)
		{
			_metricsProvider = new TextMetricsProvider(_fonts, new TextMetricsProvider.TextSettings() {LineBreaking = _lineBreaking});
			// Images embedded in the report are decoded through the subclass's Load, so they use
			// the same imaging library as the frames.
			_images = new BitmapImageManager(Load, _converterService);
			// Every page goes to a single stream, requested once with index 1.
			_stream = _streamProvider(1);
			_writer = CreateWriter(_stream);
		}

		protected abstract Documents.Drawing.IImage Load(Stream stream);

		#region Bookmarks, Links, Toggles, Sortings

		/// <summary>
		/// This and the following interactivity members are empty, matching the
		/// InteractivityType.None support reported above.
		/// </summary>
		void IGenerator.StartOutline(string key, string parentKey, int targetPage, RectangleF targetArea, string name)
		{
		}

		void IGenerator.EndOutline(string key)
		{
		}

		void IGenerator.AddBookmark(string key, int sourcePage, RectangleF sourceArea, int targetPage, RectangleF targetArea)
		{
		}

		void IGenerator.BookmarkGoTo(string key, int sourcePage, RectangleF sourceArea)
		{
		}

		void IGenerator.UrlGoTo(string link, int sourcePage, RectangleF sourceArea)
		{
		}

		void IGenerator.DrillthroughGoTo(string reportName, System.Collections.Generic.IDictionary<string, object> parameters, int sourcePage, RectangleF sourceArea)
		{
		}

		void IGenerator.FinishLinks()
		{
		}

		void IGenerator.AddToggle(string key, int sourcePage, RectangleF sourceArea)
		{
		}

		void IGenerator.AddSorting(string key, int sourcePage, RectangleF sourceArea)
		{
		}

		#endregion

		/// <summary>
		/// Appends the pending page, if any, to the shared writer.
		/// </summary>
		private void CompleteCurrentPage()
		{
			CompletePage(_writer);
		}
	}
}
