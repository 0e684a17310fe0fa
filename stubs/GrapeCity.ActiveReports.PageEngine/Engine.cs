// Stand-in for the report engine's working parts that 005 calls: it hands each page of a report to the
// generator and draws the page's boxes on the generator's graphics. It lays out nothing and draws no text.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Threading;
using GrapeCity.ActiveReports.Core;
using GrapeCity.ActiveReports.Drawing;
using GrapeCity.ActiveReports.Drawing.Core;
using GrapeCity.ActiveReports.Extensibility.Layout;
using GrapeCity.ActiveReports.Extensibility.Rendering;
using GrapeCity.ActiveReports.Extensibility.Rendering.Components;
using GrapeCity.ActiveReports.ImageRenderers.PageControl;
using GrapeCity.ActiveReports.PageReportModel;
using GrapeCity.ActiveReports.Rendering.Export;
using GrapeCity.Documents.Drawing;

namespace GrapeCity.ActiveReports.Core
{
    /// <summary>A report of pages of one size (twips); each page holds the items added with it.</summary>
    public sealed class StandInReport : IReport
    {
        private readonly List<IReportItem[]> _pages = new();
        private readonly bool _fixedPage;

        public StandInReport(SizeF pageSize, bool fixedPage = true)
        {
            PageSize = pageSize;
            _fixedPage = fixedPage;
        }

        public SizeF PageSize { get; }

        public IReadOnlyList<IReadOnlyList<IReportItem>> Pages => _pages;

        public int EvaluationPosition { get; init; }

        public bool IsFixedPage() => _fixedPage;

        public StandInReport AddPage(params IReportItem[] items)
        {
            _pages.Add(items);
            return this;
        }
    }

    /// <summary>A filled rectangle; Bounds in twips from the page's top left.</summary>
    public sealed class StandInBox : IReportItem, ILayoutArea
    {
        public StandInBox(RectangleF bounds, Color color)
        {
            Bounds = bounds;
            Color = color;
        }

        public RectangleF Bounds { get; }

        public Color Color { get; }

        IReportItem ILayoutArea.Item => this;
    }
}

namespace GrapeCity.ActiveReports.Rendering.Tools
{
    public sealed class RenderersFactory : IRenderersFactory
    {
        public static RenderersFactory Instance { get; } = new RenderersFactory();

        private static readonly BoxRenderer Boxes = new BoxRenderer();

        /// <summary>Knows the stand-in's boxes only, and draws them with a graphics renderer.</summary>
        public TRenderer GetRenderer<TRenderer>(IReportItem reportItem) where TRenderer : class, IRenderer =>
            (reportItem is StandInBox ? Boxes as TRenderer : null)!;

        private sealed class BoxRenderer : IGraphicsRenderer
        {
            private const float TwipsInInch = 1440f;

            public void Render(IReportItem item, GcGraphics graphics, PointF origin)
            {
                var box = (StandInBox)item;
                var scaleX = graphics.DpiX / TwipsInInch;
                var scaleY = graphics.DpiY / TwipsInInch;
                graphics.FillRectangle(new RectangleF((box.Bounds.X - origin.X) * scaleX, (box.Bounds.Y - origin.Y) * scaleY,
                    box.Bounds.Width * scaleX, box.Bounds.Height * scaleY), box.Color);
            }
        }
    }

    public sealed class TextMetricsProvider : ITextMetricsProvider
    {
        public TextMetricsProvider(IFontsFactory? fonts, TextSettings settings)
        {
        }

        public struct TextSettings
        {
            public LineBreakingAlgorithm LineBreaking { get; set; }
        }
    }

    public static class RenderingExtensions
    {
        public static bool IsTransparent(this Color color) => color.A == 0;

        /// <summary>A stream over this one that leaves it open when it is disposed.</summary>
        public static Stream MakeUndisposable(this MemoryStream stream) => new UndisposableStream(stream);

        private sealed class UndisposableStream : Stream
        {
            private readonly Stream _inner;

            public UndisposableStream(Stream inner) => _inner = inner;

            public override bool CanRead => _inner.CanRead;
            public override bool CanSeek => _inner.CanSeek;
            public override bool CanWrite => _inner.CanWrite;
            public override long Length => _inner.Length;
            public override long Position { get => _inner.Position; set => _inner.Position = value; }
            public override void Flush() => _inner.Flush();
            public override int Read(byte[] buffer, int offset, int count) => _inner.Read(buffer, offset, count);
            public override long Seek(long offset, SeekOrigin origin) => _inner.Seek(offset, origin);
            public override void SetLength(long value) => _inner.SetLength(value);
            public override void Write(byte[] buffer, int offset, int count) => _inner.Write(buffer, offset, count);
        }
    }

    /// <summary>Rules on the properties of a T; ValidateAndTrow throws ArgumentException with the first broken rule's message.</summary>
    public abstract class ValidatorBase<T>
    {
        private readonly List<Func<T, string?>> _rules = new();

        protected RuleBuilder<TProperty> RuleFor<TProperty>(Func<T, TProperty> property)
            where TProperty : IComparable<TProperty> => new(_rules, property);

        public void ValidateAndTrow(T instance)
        {
            foreach (var rule in _rules)
                if (rule(instance) is { } message)
                    throw new ArgumentException(message);
        }

        protected sealed class RuleBuilder<TProperty> where TProperty : IComparable<TProperty>
        {
            private readonly List<Func<T, string?>> _rules;
            private readonly Func<T, TProperty> _property;

            internal RuleBuilder(List<Func<T, string?>> rules, Func<T, TProperty> property)
            {
                _rules = rules;
                _property = property;
            }

            public RuleBuilder<TProperty> GreaterThan(TProperty limit, string message) => Add(c => c > 0, limit, message);

            public RuleBuilder<TProperty> GreaterThanOrEqualTo(TProperty limit, string message) => Add(c => c >= 0, limit, message);

            public RuleBuilder<TProperty> LessThanOrEqualTo(TProperty limit, string message) => Add(c => c <= 0, limit, message);

            private RuleBuilder<TProperty> Add(Func<int, bool> holds, TProperty limit, string message)
            {
                _rules.Add(instance => holds(_property(instance).CompareTo(limit)) ? null : message);
                return this;
            }
        }
    }
}

namespace GrapeCity.ActiveReports.Rendering.Components
{
    public sealed record ProgressInfo(int PageNumber, int PageCount);

    public sealed class DocumentRenderer
    {
        private readonly IReport _report;
        private readonly IGenerator _generator;
        private readonly CancellationToken _cancel;

        public DocumentRenderer(IReport report, IGenerator generator, CancellationToken cancel)
        {
            _report = report;
            _generator = generator;
            _cancel = cancel;
        }

        /// <summary>
        /// Hands the report's pages to the generator one by one; unpaginated, the report goes as one long page
        /// with its pages one under another.
        /// </summary>
        public void Render(TargetDeviceKind target, bool paginated, PageControllerSettings pageSettings,
            IProgress<ProgressInfo>? progress, WatermarkSettings watermark, int evaluationPosition, object? state)
        {
            _generator.Init(_report);
            var size = _report.PageSize;
            var pages = _report.Pages;
            if (!paginated && pages.Count > 0)
            {
                _cancel.ThrowIfCancellationRequested();
                _generator.RenderPage(1, new SizeF(size.Width, size.Height * pages.Count), graphics =>
                {
                    for (var i = 0; i < pages.Count; i++)
                        Draw(pages[i], graphics, new PointF(0, -i * size.Height));
                });
                return;
            }

            for (var i = 0; i < pages.Count; i++)
            {
                _cancel.ThrowIfCancellationRequested();
                _generator.RenderPage(i + 1, size, graphics => Draw(pages[i], graphics, PointF.Empty));
                progress?.Report(new ProgressInfo(i + 1, pages.Count));
            }
        }

        private void Draw(IReadOnlyList<IReportItem> items, GcGraphics graphics, PointF origin)
        {
            foreach (var item in items)
                _generator.RenderersFactory.GetRenderer<IGraphicsRenderer>(item)?.Render(item, graphics, origin);
        }
    }
}

namespace GrapeCity.ActiveReports.Rendering.Export
{
    /// <summary>Draws one laid-out item alone, as a single page the size of its area.</summary>
    public sealed class ItemRenderer
    {
        private readonly ILayoutArea _area;
        private readonly IGenerator _generator;

        public ItemRenderer(ILayoutArea area, IGenerator generator)
        {
            _area = area;
            _generator = generator;
        }

        /// <summary>The stand-in's items are all content: they have no background or borders of their own.</summary>
        public void Render(TargetDeviceKind target, bool content, bool background, bool borders) =>
            _generator.RenderPage(1, _area.Bounds.Size, graphics =>
            {
                if (content)
                    _generator.RenderersFactory.GetRenderer<IGraphicsRenderer>(_area.Item)?.Render(_area.Item, graphics, _area.Bounds.Location);
            });
    }
}
