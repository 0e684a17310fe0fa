/*
 * Chooses the image back end for report export. When WIC is reported as supported and the process
 * is not on Azure, it first builds the WIC-based generator, and if that throws it falls back to
 * the managed implementation. The bitmap formats share BitmapGenerator and differ only in the
 * create and load delegates passed to it. TIFF output uses separate TIFF generator classes.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using GrapeCity.ActiveReports.Drawing.Core;
using GrapeCity.ActiveReports.Extensibility.Rendering;
using GrapeCity.ActiveReports.Rendering.Export;
using GrapeCity.ActiveReports.Rendering.Tools;
using IImageConverterService = GrapeCity.ActiveReports.Rendering.Image.IImageConverterService;

namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
    internal static class GeneratorsFactory
    {
        public static IGenerator CreateBitmapGenerator(
            BitmapInfo info, Func<int, Stream> pageStream, IRenderersFactory? renderersFactory,
            IFontsFactory fonts, IImageConverterService? converterService, LineBreakingAlgorithm lineBreaking)
        {
            // Both conditions gate the WIC attempt; on Azure, as AzureUtils detects it, the
            // managed path is used directly even where WIC is supported.
            if (WicUtils.IsSupported && !AzureUtils.IsAzure)
            {
                try
                {
                    // Any exception from building the WIC generator is swallowed, and execution
                    // continues to the managed generator below.
                    return CreateBitmapWic(info, pageStream, renderersFactory, fonts, converterService, lineBreaking);
                }
                catch (Exception)
                {
                    // wic was disabled for some reason, use default implementation
                }
            }

            return new BitmapGenerator(info, pageStream, renderersFactory, GcBitmapWrapper.Create, GcBitmapWrapper.Load, fonts, converterService, lineBreaking);
        }

        /// <summary>
        /// NoInlining keeps the WIC-referencing code in its own method. A failure to load those
        /// types is then raised when this method is compiled and called, inside the caller's try
        /// block, instead of when the caller itself is compiled.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        [Obfuscation(Feature = "renaming", Exclude = true)]
        private static IGenerator CreateBitmapWic(BitmapInfo info, Func<int, Stream> pageStream,
            IRenderersFactory? renderersFactory, IFontsFactory fonts, IImageConverterService? converterService,
            LineBreakingAlgorithm lineBreaking)
        {
            return new BitmapGenerator(info, pageStream, renderersFactory, GcWicBitmapWrapper.Create, GcWicBitmapWrapper.Load, fonts, converterService, lineBreaking);
        }

        public static IGenerator CreateTiffGenerator(
            TiffInfo info,
            Func<int, Stream> pageStream,
            IRenderersFactory? renderersFactory,
            IFontsFactory fonts,
            IImageConverterService? converterService,
            LineBreakingAlgorithm lineBreaking)
        {
            if (WicUtils.IsSupported && !AzureUtils.IsAzure)
            {
                try
                {
                    return CreateTiffWic(info, pageStream, renderersFactory, fonts, converterService, lineBreaking);
                }
                catch (Exception)
                {
                    // wic was disabled for some reason, use default implementation
                }
            }

            // Used as the fallback and on the non-WIC path, mirroring the bitmap selection above.
            return new TiffGenerator(info, pageStream, renderersFactory, fonts, converterService, lineBreaking);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        [Obfuscation(Feature = "renaming", Exclude = true)]
        private static IGenerator CreateTiffWic(
            TiffInfo info,
            Func<int, Stream> pageStream,
            IRenderersFactory? renderersFactory,
            IFontsFactory fonts,
            IImageConverterService? converterService,
            LineBreakingAlgorithm lineBreaking)
        {
            return new WicTiffGenerator(info, pageStream, renderersFactory, fonts, converterService, lineBreaking);
        }
    }
}
