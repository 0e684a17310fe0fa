// Stand-in for the report engine's types that 005 calls: interfaces, settings and enums, called members only.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using GrapeCity.ActiveReports.Drawing;
using GrapeCity.ActiveReports.Extensibility.Rendering;
using GrapeCity.ActiveReports.Extensibility.Rendering.Components;
using GrapeCity.Documents.Drawing;

namespace GrapeCity.ActiveReports.Drawing
{
    public interface ITextMetricsProvider
    {
    }
}

namespace GrapeCity.ActiveReports.Drawing.Core
{
    public interface IFontsFactory
    {
    }

    /// <summary>How text breaks into lines; the stand-in draws no text, so it names no algorithm.</summary>
    public enum LineBreakingAlgorithm
    {
    }
}

namespace GrapeCity.ActiveReports.PageReportModel
{
    public enum TargetDeviceKind
    {
        Image,
        VectorImage
    }
}

namespace GrapeCity.ActiveReports.ImageRenderers.PageControl
{
    public sealed class PageControllerSettings
    {
        public bool IsPaginated { get; set; }

        public int StartPage { get; set; }
    }

    public sealed class WatermarkSettings
    {
    }
}

namespace GrapeCity.ActiveReports.Extensibility.Rendering.Components
{
    public interface IReportItem
    {
    }

    /// <summary>A report as the stand-in renders it: pages of one size (twips), each a list of items.</summary>
    public interface IReport
    {
        bool IsFixedPage();

        int EvaluationPosition { get; }

        SizeF PageSize { get; }

        IReadOnlyList<IReadOnlyList<IReportItem>> Pages { get; }
    }
}

namespace GrapeCity.ActiveReports.Extensibility.Layout
{
    /// <summary>An item laid out on a page; Bounds in twips.</summary>
    public interface ILayoutArea
    {
        IReportItem Item { get; }

        RectangleF Bounds { get; }
    }
}

namespace GrapeCity.ActiveReports.Extensibility.Rendering
{
    public interface IRenderer
    {
    }

    /// <summary>Draws one item on a graphics, shifted so that origin (twips) lands at the graphics' top left.</summary>
    public interface IGraphicsRenderer : IRenderer
    {
        void Render(IReportItem item, GcGraphics graphics, PointF origin);
    }

    public interface IImageRenderer : IRenderer
    {
        ActiveReports.Rendering.Image.ImageInfo? Render(Layout.ILayoutArea area, string mimeType, SizeF dpi);

        ActiveReports.Rendering.Image.ImageInfo? RenderBackground(Layout.ILayoutArea area, string mimeType, SizeF dpi);
    }

    public interface IRenderersFactory
    {
        /// <summary>The renderer of that kind for the item, or null when there is none.</summary>
        TRenderer GetRenderer<TRenderer>(IReportItem reportItem) where TRenderer : class, IRenderer;
    }

    public enum InteractivityType
    {
        None
    }
}

namespace GrapeCity.ActiveReports.Rendering.Image
{
    public sealed class ImageInfo
    {
        public ImageInfo(Stream stream, string mimeType)
        {
            Stream = stream;
            MimeType = mimeType;
        }

        public Stream Stream { get; }

        public string MimeType { get; }
    }

    public interface IImageConverterService
    {
        ImageInfo? Convert(ImageInfo image);
    }

    /// <summary>Holds the pictures that a report embeds; the stand-in report embeds none.</summary>
    public abstract class ImageManager : IDisposable
    {
        protected ImageManager(IImageConverterService? converterService)
        {
        }

        protected abstract IImage LoadGcImage(ImageInfo image, string cacheId);

        public void Dispose()
        {
        }
    }
}

namespace GrapeCity.ActiveReports.Rendering.Export
{
    /// <summary>Takes the rendered report: the engine hands it each page through RenderPage.</summary>
    public interface IGenerator : IDisposable
    {
        void Init(IReport report);

        bool IsDelayedContentSupported { get; }

        bool ProfessionalEdition { get; }

        InteractivityType InteractivitySupport { get; }

        ITextMetricsProvider MetricsProvider { get; }

        IRenderersFactory RenderersFactory { get; }

        /// <summary>
        /// One page, numbered from 1, of sizeTwips: the generator makes its graphics, lets drawPage draw on
        /// it and writes the page out.
        /// </summary>
        void RenderPage(int pageNumber, SizeF sizeTwips, Action<GcGraphics> drawPage);

        void StartOutline(string key, string parentKey, int targetPage, RectangleF targetArea, string name);

        void EndOutline(string key);

        void AddBookmark(string key, int sourcePage, RectangleF sourceArea, int targetPage, RectangleF targetArea);

        void BookmarkGoTo(string key, int sourcePage, RectangleF sourceArea);

        void UrlGoTo(string link, int sourcePage, RectangleF sourceArea);

        void DrillthroughGoTo(string reportName, IDictionary<string, object>? parameters, int sourcePage, RectangleF sourceArea);

        void FinishLinks();

        void AddToggle(string key, int sourcePage, RectangleF sourceArea);

        void AddSorting(string key, int sourcePage, RectangleF sourceArea);
    }
}
