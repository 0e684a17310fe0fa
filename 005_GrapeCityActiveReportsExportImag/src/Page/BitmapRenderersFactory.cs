namespace GrapeCity.ActiveReports.Export.Image.Page
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using ActiveReports.Drawing;
    using ActiveReports.Drawing.Core;
    using Extensibility.Rendering;
    using Extensibility.Rendering.Components;
    using Internal;
    using Rendering.Image;
    using Rendering.Tools;

    /// <summary>
    /// Implements IRenderersFactory interface on top of a graphics renderers factory.
    /// </summary>
    public sealed class BitmapRenderersFactory : IRenderersFactory
    {
        /// <summary>
        /// Underlying factory that serves every renderer request except image rendering.
        /// </summary>
        private readonly IRenderersFactory _graphicsFactory;
        private readonly IImageRenderer _imageRenderer;

        /// <summary>
        /// Create instance of BitmapRenderersFactory.
        /// </summary>
        /// <param name="fonts">Font factory for measuring text.</param>
        /// <param name="graphicsFactory">Graphics factory.</param>
        /// <param name="converterService">Converter service.</param>
        [Obsolete("Please don't forget to specify word breaking")]
        public BitmapRenderersFactory(
            IFontsFactory? fonts = null,
            IRenderersFactory? graphicsFactory = null,
            IImageConverterService? converterService = null)
            : this(fonts, graphicsFactory, new ExportSettings { ConverterService = converterService })
        {
        }

        /// <summary>
        /// Create instance of BitmapRenderersFactory.
        /// </summary>
        /// <param name="fonts">Font factory for measuring text.</param>
        /// <param name="renderers">Graphics factory.</param>
        /// <param name="settings">Export settings.</param>
        public BitmapRenderersFactory(
            IFontsFactory fonts,
            IRenderersFactory renderers,
            ExportSettings settings)
        {
            // A null factory falls back to the shared RenderersFactory instance, so the image
            // renderer below always has a factory to draw with.
            _graphicsFactory = renderers ?? RenderersFactory.Instance;
            _imageRenderer = new BitmapRenderer(fonts, _graphicsFactory, settings.ConverterService, settings.LineBreaking);
        }

        /// <summary>
        /// Image renderer requests are answered with the bitmap renderer, but only when the
        /// graphics factory can also give a graphics renderer for the same item; everything else
        /// goes straight to the graphics factory.
        /// </summary>
        public TRenderer GetRenderer<TRenderer>(IReportItem reportItem)
            where TRenderer : class, IRenderer
        {
            // The bitmap renderer draws through the graphics renderers, so without a graphics
            // renderer for this item it could not draw, and the request goes on to the graphics
            // factory.
            if (typeof(TRenderer) == typeof(IImageRenderer) && _graphicsFactory.GetRenderer<IGraphicsRenderer>(reportItem) != null)
                return (TRenderer)_imageRenderer;

            return _graphicsFactory.GetRenderer<TRenderer>(reportItem);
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
    }
}
