/*
 * Turns each rendered report page into its own image. The renderer calls RenderPage per page,
 * which gets a fresh bitmap from the injected create delegate, lets the caller's delegate draw on
 * its graphics, then saves it in the configured format to the stream returned for that page
 * number. Bitmap creation and image loading are passed in as delegates, so one class serves
 * several bitmap back ends. Init must run before rendering, because it builds the text metrics
 * provider exposed through MetricsProvider and a fresh image manager.
 */
namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.IO;
    using ActiveReports.Drawing;
    using ActiveReports.Drawing.Core;
    using Documents.Drawing;
    using Extensibility.Rendering;
    using Extensibility.Rendering.Components;
    using Page;
    using PageReportModel;
    using Rendering.Export;
    using Rendering.Image;
    using Rendering.Tools;

    internal class BitmapGenerator : IGenerator
    {
        /// <summary>
        /// Applied to every GcBitmap made in GcBitmapWrapper.Create.
        /// </summary>
        internal const string LicenseKey = "YOUR_LICENSE_KEY";

        private readonly BitmapInfo _info;
        private readonly Func<int, Stream> _streamProvider;
        private readonly Func<BitmapInfo, SizeF, IGcBitmap> _createBitmapFn;
        private readonly Func<Stream, IImage> _load;
        private readonly IRenderersFactory _renderersFactory;
        private readonly IFontsFactory _fonts;
        private readonly IImageConverterService? _converterService;
        private readonly LineBreakingAlgorithm _lineBreaking;
        /// <summary>
        /// Created in the constructor and replaced in Init; Dispose releases it and clears the
        /// field.
        /// </summary>
        private ImageManager _images;
        /// <summary>
        /// Null until Init runs and nulled again by Dispose, so MetricsProvider only returns a
        /// provider between those two calls.
        /// </summary>
        private ITextMetricsProvider _metricsProvider;

        public BitmapGenerator(BitmapInfo info,
            Func<int, Stream> streamProvider,
            IRenderersFactory? renderersFactory,
            Func<BitmapInfo, SizeF, IGcBitmap> createBitmapFn,
            Func<Stream, IImage> load,
            IFontsFactory fonts,
            IImageConverterService? converterService,
            LineBreakingAlgorithm lineBreaking)
        {
            _info = info;
            _streamProvider = streamProvider;
            _createBitmapFn = createBitmapFn;
            _load = load;
            // A null factory falls back to the shared default renderers factory.
            _renderersFactory = renderersFactory ?? RenderersFactory.Instance;
            _fonts = fonts;
            _converterService = converterService;
            _lineBreaking = lineBreaking;
            _images = new BitmapImageManager(load, converterService);
        }

        void IDisposable.Dispose()
        {
            _metricsProvider = null!;

            if (_images != null)
            {
                _images.Dispose();
                _images = null!;
            }
        }

        void IGenerator.Init(IReport report)
        {
            _images = new BitmapImageManager(_load, _converterService);

            // The caller's line-breaking algorithm goes into the metrics options, so text
            // measurement uses it.
            _metricsProvider = new TextMetricsProvider(_fonts, new()
            {
                LineBreaking = _lineBreaking
            });
        }

        /// <summary>
        /// Page images carry no delayed content and no interactivity.
        /// </summary>
        bool IGenerator.IsDelayedContentSupported => false;

        bool IGenerator.ProfessionalEdition => false;

        InteractivityType IGenerator.InteractivitySupport => default;

        ITextMetricsProvider IGenerator.MetricsProvider => _metricsProvider;

        IRenderersFactory IGenerator.RenderersFactory => _renderersFactory;

        /// <summary>
        /// Draws the page on a new bitmap and saves it to the page's own stream.
        /// </summary>
        void IGenerator.RenderPage(int pageNumber, SizeF sizeTwips, Action<GcGraphics> drawPage)
        {
            // Each page gets its own bitmap, disposed when the method returns; with
            // GcBitmapWrapper a 12240 x 15840 twip page at 96 DPI becomes 816 x 1056 pixels.
            using var bitmap = _createBitmapFn(_info, sizeTwips);
            drawPage(bitmap.Graphics);
            // The per-page stream is requested only after drawing completes, and it is disposed
            // along with the bitmap once Save returns.
            using var stream = _streamProvider(pageNumber);
            bitmap.Save(stream, _info.Format);
        }

        /// <summary>
        /// The outline, bookmark, link, drillthrough, toggle and sorting callbacks from here on do
        /// nothing, so no navigation data reaches the images.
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

        void IGenerator.DrillthroughGoTo(string reportName, IDictionary<string, object>? parameters, int sourcePage, RectangleF sourceArea)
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
    }
}
