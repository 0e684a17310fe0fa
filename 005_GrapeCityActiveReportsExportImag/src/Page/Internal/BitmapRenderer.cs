/*
 * Renders a single layout area into an in-memory raster image by reusing the page export pipeline.
 * It builds a bitmap generator whose page stream is one MemoryStream, draws the area with
 * ItemRenderer for the vector image target, then rewinds the stream and returns it with its MIME
 * type. Render draws content and background, RenderBackground draws only the background, and
 * neither draws borders.
 */
namespace GrapeCity.ActiveReports.Export.Image.Page.Internal
{
    using System;
    using System.Drawing;
    using System.IO;
    using ActiveReports.Drawing.Core;
    using Extensibility.Layout;
    using Extensibility.Rendering;
    using Extensibility.Rendering.Components;
    using GcCommon;
    using PageReportModel;
    using Rendering.Export;
    using Rendering.Image;
    using Rendering.Tools;

    internal class BitmapRenderer : IImageRenderer
    {
        private readonly IFontsFactory? _fonts;
        private readonly IRenderersFactory _renderersFactory;
        private readonly IImageConverterService? _converterService;
        private readonly LineBreakingAlgorithm _lineBreaking;

        public BitmapRenderer(
            IFontsFactory? fonts,
            IRenderersFactory renderersFactory,
            IImageConverterService? converterService,
            LineBreakingAlgorithm lineBreaking)
        {
            _fonts = fonts;
            _renderersFactory = renderersFactory;
            _converterService = converterService;
            _lineBreaking = lineBreaking;
        }

        public ImageInfo? Render(ILayoutArea area, string mimeType, SizeF dpi)
        {
            return RenderImpl(area, mimeType, dpi);
        }

        public ImageInfo? RenderBackground(ILayoutArea area, string mimeType, SizeF dpi)
        {
            return RenderImpl(area, mimeType, dpi, false, true, false);
        }

        private ImageInfo? RenderImpl(ILayoutArea area, string mimeType, SizeF dpi, bool doContent = true, bool doBackground = true, bool doBorders = false)
        {
            var imageFormat = GetImageFormat(mimeType);
            // An unrecognised MIME type such as image/svg+xml falls back to PNG. mimeType is
            // rewritten too, so the returned ImageInfo labels the bytes it holds.
            if (imageFormat == ImageFormats.None)
            {
                mimeType = "image/png";
                imageFormat = ImageFormats.Png;
            }

            // Not disposed here: it becomes the content of the returned ImageInfo.
            var memoryStream = new MemoryStream();
            // Uses a transparent background and the caller's DPI, so at 192 DPI a 1440-twip-wide
            // area is 192 pixels wide; every page number maps to the same memoryStream.
            var generator = GeneratorsFactory.CreateBitmapGenerator(
                new BitmapInfo
                {
                    BackgroundColor = Color.Transparent,
                    DpiX = dpi.Width,
                    DpiY = dpi.Height,
                    Format = imageFormat,
                    JpegQuality = 100 // Best quality for graphic image
                },
                i => memoryStream.MakeUndisposable(),
                _renderersFactory,
                _fonts,
                _converterService,
                _lineBreaking);

            // Disposed through IDisposable, when the generator implements it, as soon as
            // ItemRenderer returns.
            using (generator as IDisposable)
            {
                new ItemRenderer(area, generator).Render(TargetDeviceKind.VectorImage, doContent, doBackground, doBorders);
            }

            // Saving leaves the position at the end of the written image; rewinding lets readers
            // of ImageInfo start at the first byte.
            memoryStream.Seek(0, SeekOrigin.Begin);

            return new ImageInfo(memoryStream, mimeType);
        }

        private static ImageFormats GetImageFormat(string mimeType)
        {
            // Unknown mime types map to None and are drawn as PNG. A TIFF mime type is handed to the bitmap generator
            // too, and its bitmap save in this file accepts only GIF, PNG, JPEG and BMP.
            switch (mimeType.ToLower())
            {
                case "image/png":
                    return ImageFormats.Png;
                case "image/bmp":
                    return ImageFormats.Bmp;
                case "image/gif":
                    return ImageFormats.Gif;
                // Matching runs on the lowercased MIME type, so "Image/JPEG" also maps to Jpeg.
                case "image/jpeg":
                    return ImageFormats.Jpeg;
                case "image/tiff":
                    return ImageFormats.Tiff;
                default:
                    return ImageFormats.None;
            }
        }
    }
}
