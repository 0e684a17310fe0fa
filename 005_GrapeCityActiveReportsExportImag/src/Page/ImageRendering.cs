namespace GrapeCity.ActiveReports.Export.Image.Page
{
    using System;
    using System.IO;
    using System.Threading;
    using ActiveReports.Drawing.Core;
    using Extensibility.Rendering;
    using Extensibility.Rendering.Components;
    using GcCommon;
    using ImageRenderers.PageControl;
    using Rendering.Components;
    using Rendering.Export;
    using Rendering.Image;
    using Rendering.Tools;

    /// <summary>
    /// Renders a report to image.
    /// </summary>
    public sealed class ImageRendering
    {
        /// <summary>
        /// Null is allowed and is handed as it stands to the generators and text metrics.
        /// </summary>
        private readonly IFontsFactory? _fonts;
        private readonly IRenderersFactory _factory;
        private readonly IImageConverterService? _converterService;
        private readonly LineBreakingAlgorithm _lineBreaking;

        /// <summary>
        /// Create the ImageRendering with given fonts factory and renderers factory.
        /// </summary>
        /// <param name="fonts">Font factory for measuring text.</param>
        /// <param name="factory">Renderers factory.</param>
        /// <param name="converterService">The implementation of <see cref="IImageConverterService"/> interface.</param>
        [Obsolete("Please don't forget to specify word breaking")]
        public ImageRendering(
            IFontsFactory? fonts = null,
            IRenderersFactory? factory = null,
            IImageConverterService? converterService = null)
            : this(fonts, factory, new ExportSettings { ConverterService = converterService })
        {
        }

        /// <summary>
        /// Create the ImageRendering with given fonts factory and renderers factory.
        /// </summary>
        /// <param name="fonts">Font factory for measuring text.</param>
        /// <param name="renderers">Renderers factory.</param>
        /// <param name="settings">Export settings.</param>
        public ImageRendering(
            IFontsFactory? fonts,
            IRenderersFactory? renderers,
            ExportSettings settings)
        {
            _fonts = fonts;
            // A null renderers factory falls back to the shared RenderersFactory instance.
            _factory = renderers ?? RenderersFactory.Instance;
            _converterService = settings.ConverterService;
            _lineBreaking = settings.LineBreaking;
        }

        /// <summary>
        /// Render the report to bitmap image or images (tiff format)
        /// </summary>
        /// <param name="report"><see cref="IReport"/> instance to render.</param>
        /// <param name="streamProvider"><see cref="Stream"/> for result output.</param>
        /// <param name="settings">Rendering settings.</param>
        public void Render(IReport report, Func<int, Stream> streamProvider, ImageRenderingSettings? settings) =>
            Render(report, streamProvider, settings, CancellationToken.None, null);

        /// <summary>
        /// Render the report to bitmap image or images (tiff format)
        /// </summary>
        /// <param name="report"><see cref="IReport"/> instance to render.</param>
        /// <param name="streamProvider"><see cref="Stream"/> for result output.</param>
        /// <param name="settings">Rendering settings.</param>
        /// <param name="cancel">Cancellation token.</param>
        public void Render(IReport report, Func<int, Stream> streamProvider, ImageRenderingSettings? settings, CancellationToken cancel) =>
            Render(report, streamProvider, settings, cancel, null);

        /// <summary>
        /// Render the report to bitmap image or images (tiff format)
        /// </summary>
        /// <param name="report"><see cref="IReport"/> instance to render.</param>
        /// <param name="streamProvider"><see cref="Stream"/> for result output.</param>
        /// <param name="settings">Rendering settings.</param>
        /// <param name="cancel">cancellation token</param>
        /// <param name="progress">progress reporter</param>
        public void Render(
            IReport report,
            Func<int, Stream> streamProvider,
            ImageRenderingSettings? settings,
            CancellationToken cancel,
            IProgress<ProgressInfo>? progress)
        {
            // Both arguments are checked before settings are validated, so a null report or
            // provider never reaches generator creation.
            if (report == null)
                throw new ArgumentNullException(nameof(report));
            if (streamProvider == null)
                throw new ArgumentNullException(nameof(streamProvider));

            // Null settings mean all defaults: 96 by 96 dpi, transparent background, LZW for TIFF
            // and JPEG quality 90.
            var resolvedSettings = settings ?? new ImageRenderingSettings();
            // Throws on invalid settings before any generator or stream is created, so bad
            // settings leave no output behind.
            new Validator().ValidateAndTrow(resolvedSettings);

            // The generator calls the stream provider with a page index, so the provider decides
            // whether pages go to separate streams or to one.
            var generator = CreateGenerator(streamProvider, resolvedSettings);
            try
            {
                // Output is paginated when the report has fixed pages or when the page settings
                // ask for it.
                new DocumentRenderer(report, generator, cancel).Render(
                    resolvedSettings.Target,
                    report.IsFixedPage() || resolvedSettings.PageSettings.IsPaginated,
                    resolvedSettings.PageSettings,
                    progress,
                    resolvedSettings.Watermark,
                    report.EvaluationPosition,
                    null);
            }
            finally
            {
                (generator as IDisposable)?.Dispose();
            }
        }

        /// <summary>
        /// TIFF gets its own generator, which can write many pages to one file; every other format
        /// goes to the bitmap generator, one picture per page.
        /// </summary>
        private IGenerator CreateGenerator(
            Func<int, Stream> streamProvider,
            ImageRenderingSettings settings)
        {
            return settings.OutputFormat == ImageFormats.Tiff
                ? GeneratorsFactory.CreateTiffGenerator(new()
                {
                    BackgroundColor = settings.BackgroundColor,
                    DpiX = settings.DpiX,
                    DpiY = settings.DpiY,
                    Compression = settings.TiffCompression,
                    Dithering = settings.TiffDithering
                }, streamProvider, _factory, _fonts, _converterService, _lineBreaking)
                : GeneratorsFactory.CreateBitmapGenerator(new()
                {
                    BackgroundColor = settings.BackgroundColor,
                    Format = settings.OutputFormat,
                    DpiX = settings.DpiX,
                    DpiY = settings.DpiY,
                    JpegQuality = settings.JpegQuality,
                }, streamProvider, _factory, _fonts, _converterService, _lineBreaking);
        }

        /// <summary>
        /// Defines export settings.
        /// </summary>
        public struct ExportSettings
        {
            /// <summary>
            /// Sets converter service.
            /// </summary>
            public IImageConverterService? ConverterService;

            /// <summary>
            /// Sets word breaking algorithm.
            /// </summary>
            public LineBreakingAlgorithm LineBreaking;
        }

        /// <summary>
        /// Rules checked before rendering: both resolutions above zero, start page not negative,
        /// and JPEG quality from 0 to 100.
        /// </summary>
        private class Validator : ValidatorBase<ImageRenderingSettings>
        {
            public Validator()
            {
                RuleFor(settings => settings.DpiX).GreaterThan(0, "'DpiX' must be greater than 0");
                RuleFor(settings => settings.DpiY).GreaterThan(0, "'DpiY' must be greater than 0");
                RuleFor(settings => settings.PageSettings.StartPage).GreaterThanOrEqualTo(0, "'PageSettings.StartPage' must be greater than or equal to 0");
                RuleFor(settings => settings.JpegQuality).GreaterThanOrEqualTo(0, "'JpegQuality' must be greater than or equal to 0").LessThanOrEqualTo(100, "'JpegQuality' must be less than or equal to 100");
            }
        }
    }
}
