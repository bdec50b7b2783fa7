using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
	/// <summary>
	/// Maps external codes to composite identifiers through the native library.
	/// </summary>
	public class UtilitiesService : AbstractDalverexService<UtilitiesService>
	{
		[DllImport("dorroro.dll")]
		static extern int UtilitiesService_getCompositeIdFromHMK(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType = UnmanagedType.LPStr)] string[] hmkIds, int nhmkIds);

		[DllImport("dorroro.dll")]
		static extern int UtilitiesService_getCompositeIdsFromHMKContraIndication(int vapi, [MarshalAs(UnmanagedType.LPStr)] string hmkCiId);

		private int vapi;

		internal override UtilitiesService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Get composite ids from HMKN code
		/// </summary>
		/// <param name="hmkIds">HMKN code list</param>
		/// <returns>A couple like (HMKN code, composite id list)</returns>
		public StringAndCompositeIdMap GetCompositeIdFromHMK(IEnumerable<string> hmkIds)
		{
			int instance;
			// Codes are passed as an array of ANSI strings together with their count, so an empty
			// input gives a count of 0.
			string[] paramhmkIds = new List<string>(hmkIds).ToArray();
			instance = UtilitiesService_getCompositeIdFromHMK(vapi, paramhmkIds, paramhmkIds.Length);
			// The result is a map from each submitted code to its composite ids; a zero handle
			// becomes null.
			if (instance != 0) return new StringAndCompositeIdMap(instance);
			else return null;
		}

		/// <summary>
		/// Get composite ids from contra-indication coded by HMA<br/>
		///<br/>
		/// Call :<br/>
		///		GET /utilities/composite_ids/hmkci/[hmkCiId]
		/// </summary>
		/// <param name="hmkCiId">hmkCiId code</param>
		/// <returns>A couple like (hmkCIId code, composite id list)</returns>
		public CompositeIdList GetCompositeIdsFromHMKContraIndication(string hmkCiId)
		{
			// Takes a single code, marshalled as ANSI, and returns a list with no key attached.
			int instance = UtilitiesService_getCompositeIdsFromHMKContraIndication(vapi, hmkCiId);
			if (instance != 0) return new CompositeIdList(instance);
			else return null;
		}
	}
}
