namespace GrapeCity.ActiveReports.Export.Image.Page
{
	/// <summary>
	/// Defines the formats supported by the <see cref="ImageGenerator">ImageGenerator</see>.
	/// </summary>
	public enum ImageFormats
	{
		/// <summary>
		/// No format recognised.
		/// </summary>
		None = -1,
		/// <summary>
		/// Defines .png image format, a default one.
		/// </summary>
		Png,
		/// <summary>
		/// Defines .jpg image format.
		/// </summary>
		Jpeg,
		/// <summary>
		/// Defines .gif image format.
		/// </summary>
		Gif,
		/// <summary>
		/// Defines .bmp image format.
		/// </summary>
		Bmp,
		/// <summary>
		/// Defines .tiff image format.
		/// </summary>
		Tiff
	}
}
