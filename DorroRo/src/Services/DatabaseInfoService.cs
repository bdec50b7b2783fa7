/*
 * Reads licence, grace, expiry, extraction and version facts about the database from dorroro.dll,
 * through a handle stored by GetInstance. Native dates arrive as seconds since the Unix epoch and
 * become UTC DateTime values, with 0 mapped to DateTime.MinValue. Status and product line come
 * back by value, and the version string is copied and then released natively.
 */
using System;
using System.Runtime.InteropServices;

using DorroRo.Domain;

namespace DorroRo.Services
{
	public class DatabaseInfoService : AbstractDalverexService<DatabaseInfoService>
	{
		/// <summary>
		/// Handle passed to every getter; it stays 0 until GetInstance assigns it.
		/// </summary>
		private int vapi;
		#region DLLImports
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getDataExpiryDate(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getExpiryDate(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getExtractionDate(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getGraceEndDate(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getLicenceEndDate(int vapi);
		[DllImport("dorroro.dll")]
		private static extern LicencingStatus DatabaseInfoService_getLicenceOrGraceStatus(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getLicenceStartDate(int vapi);
		[DllImport("dorroro.dll")]
		private static extern ProductLineType DatabaseInfoService_getProductLine(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getStillOkDate(int vapi);
		/// <summary>
		/// The version is returned as an unmanaged ANSI string pointer rather than a managed
		/// string, so the caller copies and frees it.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern IntPtr DatabaseInfoService_getVersion(int vapi);
		[DllImport("dorroro.dll")]
		private static extern long DatabaseInfoService_getWarningDate(int vapi);
		#endregion
		#region internal
		internal override DatabaseInfoService GetInstance(int vapi)
		{
			// Keeps the handle on this object and returns it, so every getter uses whichever
			// handle was stored last.
			this.vapi = vapi;
			return this;
		}
		#endregion
		#region public
		public DateTime GetDataExpiryDate()
		{
			long longValue = DatabaseInfoService_getDataExpiryDate(vapi);
			// Zero means no date and becomes DateTime.MinValue. Otherwise the seconds are added to
			// the UTC epoch, so 86400 gives 2 January 1970 00:00:00 with Kind Utc.
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public DateTime GetExpiryDate()
		{
			long longValue = DatabaseInfoService_getExpiryDate(vapi);
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public DateTime GetExtractionDate()
		{
			long longValue = DatabaseInfoService_getExtractionDate(vapi);
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public DateTime GetGraceEndDate()
		{
			long longValue = DatabaseInfoService_getGraceEndDate(vapi);
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public DateTime GetLicenceEndDate()
		{
			long longValue = DatabaseInfoService_getLicenceEndDate(vapi);
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public LicencingStatus GetLicenceOrGraceStatus()
		{
			// Returned as native code gives it, without mapping or check.
			LicencingStatus value = DatabaseInfoService_getLicenceOrGraceStatus(vapi);
			return value;
		}

		public DateTime GetLicenceStartDate()
		{
			long longValue = DatabaseInfoService_getLicenceStartDate(vapi);
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public ProductLineType GetProductLine()
		{
			ProductLineType value = DatabaseInfoService_getProductLine(vapi);
			return value;
		}

		public DateTime GetStillOkDate()
		{
			long longValue = DatabaseInfoService_getStillOkDate(vapi);
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}

		public string GetVersion()
		{
			System.IntPtr ptrValue = DatabaseInfoService_getVersion(vapi);
			string value;
			if (ptrValue != IntPtr.Zero)
			{
				// The text is copied into a managed string before the native buffer is handed to
				// ProductLine.String_release; reversing these steps would read freed memory.
				value = Marshal.PtrToStringAnsi(ptrValue);
				ProductLine.String_release(ptrValue);
			}
			else value = "";
			return value;
		}

		public DateTime GetWarningDate()
		{
			long longValue = DatabaseInfoService_getWarningDate(vapi);
			// Same zero-to-MinValue rule as the other date getters; a negative count of seconds
			// gives a date before 1970.
			if (longValue != 0) return (new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + System.TimeSpan.FromSeconds(longValue));
			else return DateTime.MinValue;
		}
		#endregion
	}
}
