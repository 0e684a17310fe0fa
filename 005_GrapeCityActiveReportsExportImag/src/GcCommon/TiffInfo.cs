/*
 * Carries the TIFF export settings read by both TIFF generators: resolution, background color,
 * compression and dithering.
 */
using System.Drawing;

namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
	using Export.Image.Page;

	internal struct TiffInfo
	{
		public short DpiX;
		public short DpiY;
		public Color BackgroundColor;
		public TiffCompressionType Compression;
		public bool Dithering;
	}
}
