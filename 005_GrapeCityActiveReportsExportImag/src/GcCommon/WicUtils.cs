namespace GrapeCity.ActiveReports.Export.Image.GcCommon
{
	using System;
	using Documents.Imaging.Windows;

	internal static class WicUtils
	{
		/// <summary>
		/// Off Windows NT this returns false before touching WIC at all.
		/// </summary>
		public static bool IsSupported
		{
			get
			{
				if (Environment.OSVersion.Platform != PlatformID.Win32NT)
				{
					return false;
				}

				try
				{
					// Any failure while checking counts as unsupported, so the caller falls back
					// instead of failing.
					return GetWicSupported();
				}
				catch (Exception)
				{
					// sometimes support check throws some exception
					// in this case let GcWicBitmap works and throw exception if WIC is broken
				}

				return false;
			}
		}

		// MethodImpl attribute is necessary to perform two-stage jitting,
		// so calling this method on unsupported OS  will not cause
		// System.EntryPointNotFoundException being thrown.
		[System.Runtime.CompilerServices.MethodImpl(
			System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private static bool GetWicSupported()
		{
			// WIC needs both bitmap and graphics support to render pages.
			return GcWicBitmap.IsSupported && GcWicBitmap.GraphicsSupported;
		}
	}
}
