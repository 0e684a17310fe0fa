/*
 * Loads report images through an injected loader delegate, first passing each image through the
 * optional converter service.
 */
namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
    using System;
    using System.IO;
    using ActiveReports.Drawing.Core;
    using Documents.Drawing;
    using Extensibility.Rendering;
    using Rendering.Image;

    internal sealed class BitmapImageManager : ImageManager
    {
        private readonly Func<Stream, IImage> _load;
        private readonly IImageConverterService? _converterService;

        public BitmapImageManager(Func<Stream, IImage> load, IImageConverterService? converterService = null) : base(converterService)
        {
            _load = load;
            _converterService = converterService;
        }

        protected override IImage LoadGcImage(ImageInfo image, string cacheId)
        {
            // A null service, or a null result from Convert, keeps the original image, and its
            // stream goes to the loader.
            image = _converterService?.Convert(image) ?? image;
            return _load.Invoke(image.Stream);
        }
    }
}
