namespace GrapeCity.ActiveReports.Export.Image.Page
{
	/// <summary>
	/// Define the compression method of the tiff image
	/// </summary>
	public enum TiffCompressionType
	{
		/// <summary>
		/// No compression
		/// </summary>
		None,
		/// <summary>
		/// CCITT3 compression
		/// </summary>
		Ccitt3,
		/// <summary>
		/// RLE compression
		/// </summary>
		Rle,
		/// <summary>
		/// LZW compression
		/// </summary>
		Lzw,
	}
}
