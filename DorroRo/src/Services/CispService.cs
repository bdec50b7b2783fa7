/*
 * Exposes CISP lookups over a native session handle. Each public method forwards vapi and its
 * arguments to one dorroro.dll export. It wraps a nonzero result as a Cisp, a CispList or an
 * IndicationGroupList, and returns null for 0. GetInstance has to be called first to set vapi.
 */
using DorroRo.Domain;
using System.Runtime.InteropServices;

namespace DorroRo.Services {
	public class CispService : AbstractDalverexService<CispService> {

		/// <summary>
		/// vapi is the native session handle passed to every export. It remains 0 until GetInstance
		/// assigns it.
		/// </summary>
		private int vapi;

		[DllImport("dorroro.dll")]
		private static extern int CispService_getChildren(int vapi, int cispId);

		[DllImport("dorroro.dll")]
		private static extern int CispService_getIndicationGroup(int vapi, int cispId);

		[DllImport("dorroro.dll")]
		private static extern int CispService_getParent(int vapi, int cispId);

		[DllImport("dorroro.dll")]
		private static extern int CispService_getRootNode(int vapi);

		[DllImport("dorroro.dll")]
		private static extern int CispService_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

		[DllImport("dorroro.dll")]
		private static extern int CispService_searchById(int vapi, int cispId);

		[DllImport("dorroro.dll")]
		private static extern int CispService_searchByIndicationGroupId(int vapi, int indicationGroupId);

		[DllImport("dorroro.dll")]
		private static extern int CispService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

		/// <summary>
		/// GetInstance stores the session handle and returns this same object.
		/// </summary>
		internal override CispService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		public CispList GetChildren(int cispId)
		{
			// The child nodes of the given id come back as one list handle, and 0 gives null.
			int p = CispService_getChildren(vapi, cispId);
			if (p != 0)
			{
				return new CispList(p);
			}
			return null;
		}

		public IndicationGroupList GetIndicationGroup(int cispId)
		{
			// The result is a list of indication groups for the CISP id, not CISP items.
			int p = CispService_getIndicationGroup(vapi, cispId);
			if (p != 0)
			{
				return new IndicationGroupList(p);
			}
			return null;
		}

		public Cisp GetParent(int cispId)
		{
			int p = CispService_getParent(vapi, cispId);
			if (p != 0)
			{
				return new Cisp(p);
			}
			return null;
		}

		public Cisp GetRootNode()
		{
			// The root node needs only the session handle.
			int p = CispService_getRootNode(vapi);
			if (p != 0)
			{
				return new Cisp(p);
			}
			return null;
		}

		public CispList SearchByCode(string code)
		{
			// The code string is marshalled as a null-terminated ANSI string.
			int p = CispService_searchByCode(vapi, code);
			if (p != 0)
			{
				return new CispList(p);
			}
			return null;
		}

		public Cisp SearchById(int cispId)
		{
			int p = CispService_searchById(vapi, cispId);
			if (p != 0)
			{
				return new Cisp(p);
			}
			return null;
		}

		public CispList SearchByIndicationGroupId(int indicationGroupId)
		{
			int p = CispService_searchByIndicationGroupId(vapi, indicationGroupId);
			if (p != 0)
			{
				return new CispList(p);
			}
			return null;
		}

		public CispList SearchByName(string name)
		{
			// The name search returns a list, and a zero handle gives null rather than an empty
			// list.
			int p = CispService_searchByName(vapi, name);
			if (p != 0)
			{
				return new CispList(p);
			}
			return null;
		}

	}

}
