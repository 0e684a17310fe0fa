// Renders a three-page report of the stand-in engine to one PNG file per page and to one three-page TIFF.
// Usage: dotnet run --project examples/GrapeCity.ActiveReports.Export.Image.Example [output folder]
using System.Drawing;
using GrapeCity.ActiveReports.Core;
using GrapeCity.ActiveReports.Export.Image.Page;

var folder = args.Length > 0 ? args[0] : Path.Combine(Path.GetTempPath(), "ImageExportExample");
Directory.CreateDirectory(folder);

// Letter pages, 8.5 x 11 inches in twips: a title bar, and a box one step lower on each page.
var report = new StandInReport(new SizeF(12240, 15840));
for (var i = 0; i < 3; i++)
    report.AddPage(new StandInBox(new RectangleF(720, 720, 10800, 1080), Color.Navy),
        new StandInBox(new RectangleF(1440, 2880 + i * 3600, 4320, 2880), Color.Firebrick));

var written = new List<string>();
Stream Create(string name)
{
    written.Add(Path.Combine(folder, name));
    return File.Create(written[^1]);
}

var rendering = new ImageRendering(null, null, new ImageRendering.ExportSettings());
rendering.Render(report, page => Create($"page{page}.png"),
    new ImageRenderingSettings { OutputFormat = ImageFormats.Png, BackgroundColor = Color.White });
rendering.Render(report, _ => Create("report.tif"),
    new ImageRenderingSettings { OutputFormat = ImageFormats.Tiff, BackgroundColor = Color.White, DpiX = 150, DpiY = 150 });

foreach (var file in written)
{
    using var image = SixLabors.ImageSharp.Image.Load(file);
    Console.WriteLine($"{file}: {image.Width} x {image.Height} px, {image.Frames.Count} page(s), {new FileInfo(file).Length} bytes");
}
