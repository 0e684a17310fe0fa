using System.Drawing;
using GrapeCity.ActiveReports.Core;
using GrapeCity.ActiveReports.Export.Image.Page;
using GrapeCity.ActiveReports.Extensibility.Rendering;
using GrapeCity.ActiveReports.Extensibility.Rendering.Components;
using SixLabors.ImageSharp.PixelFormats;
using IsImage = SixLabors.ImageSharp.Image;
using IsTiffCompression = SixLabors.ImageSharp.Formats.Tiff.Constants.TiffCompression;

public class ImageRenderingTests
{
    // One inch square pages; page n holds a red box of n inches / 4 wide at the top left.
    private static StandInReport Report(int pages, bool fixedPage = true)
    {
        var report = new StandInReport(new SizeF(1440, 1440), fixedPage);
        for (var n = 1; n <= pages; n++)
            report.AddPage(new StandInBox(new RectangleF(0, 0, n * 360, 360), Color.Red));
        return report;
    }

    // Renders and returns what was written to each stream, by the index the provider was asked for.
    private static Dictionary<int, byte[]> Render(IReport report, ImageRenderingSettings? settings)
    {
        // Each provider call stores a fresh stream under its index, so the dictionary's keys show
        // which streams were asked for; asking twice for one index would replace the first stream.
        var streams = new Dictionary<int, MemoryStream>();
        new ImageRendering(null, null, new ImageRendering.ExportSettings())
            .Render(report, page => streams[page] = new MemoryStream(), settings);
        return streams.ToDictionary(s => s.Key, s => s.Value.ToArray());
    }

    [Fact]
    public void Render_WritesEachPageAsAPngOfItsOwn_WithDefaultSettings()
    {
        var pages = Render(Report(3), null);

        Assert.Equal(new[] { 1, 2, 3 }, pages.Keys.Order());
        using var page2 = IsImage.Load<Rgba32>(pages[2]);
        Assert.Equal((96, 96), (page2.Width, page2.Height));
        // Page 2's box is 720 twips wide, and at 96 dpi that is 720 × 96 / 1440 = 48 pixels, so
        // columns 0 to 47 are red and column 48 is the first one past the box.
        Assert.Equal(new Rgba32(255, 0, 0, 255), page2[47, 10]);
        Assert.Equal(0, page2[48, 10].A); // transparent background
    }

    [Theory]
    [InlineData(ImageFormats.Jpeg, "JPEG")]
    [InlineData(ImageFormats.Gif, "GIF")]
    [InlineData(ImageFormats.Bmp, "BMP")]
    public void Render_WritesTheChosenFormat(ImageFormats format, string expected)
    {
        var pages = Render(Report(1), new ImageRenderingSettings { OutputFormat = format, BackgroundColor = Color.White });

        Assert.Equal(expected, IsImage.DetectFormat(pages[1]).Name);
    }

    [Theory]
    [InlineData(TiffCompressionType.None, IsTiffCompression.None, 24)]
    [InlineData(TiffCompressionType.Ccitt3, IsTiffCompression.CcittGroup3Fax, 1)]
    [InlineData(TiffCompressionType.Rle, IsTiffCompression.PackBits, 24)]
    [InlineData(TiffCompressionType.Lzw, IsTiffCompression.Lzw, 24)]
    public void Render_Tiff_CompressesEveryPageAsChosen(TiffCompressionType compression, IsTiffCompression expected, int bitsPerPixel)
    {
        var pages = Render(Report(2), new ImageRenderingSettings
        {
            OutputFormat = ImageFormats.Tiff, TiffCompression = compression, BackgroundColor = Color.White
        });

        using var tiff = IsImage.Load(pages[1]);
        Assert.All(tiff.Frames, frame => Assert.Equal(expected, SixLabors.ImageSharp.MetadataExtensions.GetTiffMetadata(frame.Metadata).Compression));
        // CCITT Group 3 holds one bit per pixel, while the other compressions are expected to keep
        // 24-bit colour over the white background.
        Assert.Equal(bitsPerPixel, IsImage.Identify(pages[1]).PixelType.BitsPerPixel);
    }

    [Theory]
    [InlineData(false, 1)]
    [InlineData(true, 2)]
    public void Render_Ccitt3_DithersOnlyWhenAsked(bool dithering, int shadesOfGray)
    {
        // A mid-gray square covers the whole page, and no background colour is set.
        var report = new StandInReport(new SizeF(1440, 1440)).AddPage(new StandInBox(new RectangleF(0, 0, 1440, 1440), Color.Gray));

        var pages = Render(report, new ImageRenderingSettings
        {
            OutputFormat = ImageFormats.Tiff, TiffCompression = TiffCompressionType.Ccitt3, TiffDithering = dithering
        });

        using var tiff = IsImage.Load<L8>(pages[1]);
        var shades = new HashSet<byte>();
        for (var x = 0; x < 8; x++)
            shades.Add(tiff[x, 0].PackedValue);
        // Dithering a flat mid gray scatters black and white, so both shades appear among the
        // first eight pixels of row 0; thresholding maps the whole row to one shade.
        Assert.Equal(shadesOfGray, shades.Count);
    }

    /// <summary>
    /// A fixed-page or paginated report gives one frame per page, while with neither the three
    /// pages come out as one long page and so one frame; in every case only the stream with index 1
    /// is asked for.
    /// </summary>
    [Theory]
    [InlineData(true, false, 3)]
    [InlineData(false, true, 3)]
    [InlineData(false, false, 1)]
    public void Render_Tiff_WritesOneFramePerPage_IntoOneStream(bool fixedPage, bool paginated, int frames)
    {
        var settings = new ImageRenderingSettings { OutputFormat = ImageFormats.Tiff, BackgroundColor = Color.White };
        settings.PageSettings.IsPaginated = paginated;

        var streams = Render(Report(3, fixedPage), settings);

        Assert.Equal(new[] { 1 }, streams.Keys);
        using var tiff = IsImage.Load(streams[1]);
        Assert.Equal(frames, tiff.Frames.Count);
    }

    /// <summary>
    /// Each entry breaks one setting and gives the exact message expected: the DPI values must be
    /// above 0, StartPage at least 0, and JpegQuality from 0 to 100.
    /// </summary>
    public static TheoryData<Action<ImageRenderingSettings>, string> BrokenSettings => new()
    {
        { s => s.DpiX = 0, "'DpiX' must be greater than 0" },
        { s => s.DpiY = -1, "'DpiY' must be greater than 0" },
        { s => s.PageSettings.StartPage = -1, "'PageSettings.StartPage' must be greater than or equal to 0" },
        { s => s.JpegQuality = -1, "'JpegQuality' must be greater than or equal to 0" },
        { s => s.JpegQuality = 101, "'JpegQuality' must be less than or equal to 100" },
    };

    [Theory]
    [MemberData(nameof(BrokenSettings))]
    public void Render_RefusesBrokenSettings_BeforeAnyStreamIsAskedFor(Action<ImageRenderingSettings> breakIt, string message)
    {
        var settings = new ImageRenderingSettings();
        breakIt(settings);
        var asked = 0;

        var error = Assert.Throws<ArgumentException>(() => new ImageRendering(null, null, new ImageRendering.ExportSettings())
            .Render(Report(1), _ => { asked++; return new MemoryStream(); }, settings));

        Assert.Equal(message, error.Message);
        // A count of zero shows the settings are checked before the first stream is requested.
        Assert.Equal(0, asked);
    }

    [Fact]
    public void Render_RefusesAMissingReportOrProvider()
    {
        var rendering = new ImageRendering(null, null, new ImageRendering.ExportSettings());

        Assert.Throws<ArgumentNullException>("report", () => rendering.Render(null!, _ => new MemoryStream(), null));
        Assert.Throws<ArgumentNullException>("streamProvider", () => rendering.Render(Report(1), null!, null));
    }
}

public class BitmapRenderersFactoryTests
{
    private sealed class UnknownItem : IReportItem
    {
    }

    [Theory]
    [InlineData("image/gif", "image/gif", "GIF")]
    [InlineData("image/x-unknown", "image/png", "PNG")]
    public void ImageRenderer_DrawsAnItemAloneToTheAskedFormat(string asked, string mimeType, string formatName)
    {
        var box = new StandInBox(new RectangleF(720, 720, 1440, 720), Color.Blue);
        var renderer = new BitmapRenderersFactory(null!, null!, new BitmapRenderersFactory.ExportSettings())
            .GetRenderer<IImageRenderer>(box);

        // A box of 1440 by 720 twips at 96 by 48 dpi gives 1440 × 96 / 1440 = 96 by 720 × 48 /
        // 1440 = 24 pixels.
        var image = renderer.Render(box, asked, new SizeF(96, 48))!;

        Assert.Equal(mimeType, image.MimeType);
        using var picture = IsImage.Load<Rgba32>(image.Stream, out var format);
        Assert.Equal(formatName, format.Name);
        Assert.Equal((96, 24), (picture.Width, picture.Height));
        // The box sits at 720,720 twips on its page, yet its colour is at pixel 0,0, because the
        // item is drawn from its own top left.
        Assert.Equal(new Rgba32(0, 0, 255, 255), picture[0, 0]);
    }

    [Fact]
    public void ImageRenderer_IsGivenOnlyForItemsThatTheGraphicsFactoryDraws()
    {
        var factory = new BitmapRenderersFactory(null!, null!, new BitmapRenderersFactory.ExportSettings());

        // Without a graphics renderer for the item, GetRenderer is expected to give no image
        // renderer either.
        Assert.Null(factory.GetRenderer<IImageRenderer>(new UnknownItem()));
    }
}
