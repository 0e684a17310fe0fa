using System.Drawing;
using GrapeCity.ActiveReports.ImageRenderers.PageControl;
using GrapeCity.ActiveReports.Rendering.Image;
using GrapeCity.ActiveReports.Rendering.Tools;

namespace GrapeCity.ActiveReports.Export.Image.Page
{
    /// <summary>
    /// Defines image reporting settings.
    /// </summary>
    public sealed class ImageRenderingSettings
    {
        /// <summary>
        /// Gets or sets ouput format.
        /// </summary>
        public ImageFormats OutputFormat { get; set; }

        /// <summary>
        /// Sets a value indicating whether Tiff generator uses dithering for rendering 8-bit pages.
        /// </summary>
        public bool TiffDithering { get; set; }

        /// <summary>
        /// Gets or sets page settings.
        /// </summary>
        public PageControllerSettings PageSettings { get; set; } = new PageControllerSettings();

        /// <summary>
        /// Gets or sets watermark settings.
        /// </summary>
        public WatermarkSettings Watermark { get; set; } = new WatermarkSettings();

        /// <summary>
        /// Gets or sets background color.
        /// </summary>
        public Color BackgroundColor { get; set; } = Color.Transparent;

        /// <summary>
        /// Gets or sets report target.
        /// </summary>
        public PageReportModel.TargetDeviceKind Target { get; set; } = PageReportModel.TargetDeviceKind.Image;

        /// <summary>
        /// Gets or sets Dpi X.
        /// </summary>
        public short DpiX { get; set; } = 96;

        /// <summary>
        /// Gets or sets Dpi Y.
        /// </summary>
        public short DpiY { get; set; } = 96;

        /// <summary>
        /// Gets or sets Tiff compression type.
        /// </summary>
        public TiffCompressionType TiffCompression { get; set; } = TiffCompressionType.Lzw;

        /// <summary>
        /// Sets the jpeg quality.
        /// </summary>
        public int JpegQuality { get; set; } = 90;
    }
}
