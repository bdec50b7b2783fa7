/*
 * Exposes ATC lookups over a native session handle. Each public method forwards vapi and its
 * arguments to one dorroro.dll export. A nonzero result handle is wrapped as an Atc, an AtcList or
 * a PagedResultAtc, and a zero result becomes null. GetInstance must run first so that vapi holds
 * the session handle.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services {
	public class AtcService : AbstractDalverexService<AtcService> {

		/// <summary>
		/// vapi is the native session handle shared by every call. It stays 0 until GetInstance
		/// sets it.
		/// </summary>
		private int vapi;

		[DllImport("dorroro.dll")]
		private static extern int AtcService_findByProductId(int vapi, int productId);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_getAllAtcs(int vapi,int pageNumber, int pageSize);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_getChildren(int vapi, int atcId);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_getParent(int vapi, int atcId);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_getRootNode(int vapi);

		/// <summary>
		/// LPStr marshals the managed string as a null-terminated ANSI string for the native call.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern int AtcService_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_searchById(int vapi, int atcId);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

		[DllImport("dorroro.dll")]
		private static extern int AtcService_searchByProductId(int vapi, int productId);

		/// <summary>
		/// GetInstance stores the session handle on this object and returns the same instance
		/// rather than a new one.
		/// </summary>
		internal override AtcService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// FindByProductId and SearchByProductId call separate native exports, even though they
		/// take the same argument.
		/// </summary>
		public AtcList FindByProductId(int productId)
		{
			int p = AtcService_findByProductId(vapi, productId);
			if (p != 0)
			{
				return new AtcList(p);
			}
			return null;
		}

		public PagedResultAtc GetAllAtcs(int pageNumber, int pageSize)
		{
			// pageNumber and pageSize are passed through unchecked, so any range rules are
			// enforced by the native side.
			int p = AtcService_getAllAtcs(vapi, pageNumber, pageSize);
			if (p != 0)
			{
				return new PagedResultAtc(p);
			}
			return null;
		}

		public AtcList GetChildren(int atcId)
		{
			int p = AtcService_getChildren(vapi, atcId);
			if (p != 0)
			{
				return new AtcList(p);
			}
			return null;
		}

		public Atc GetParent(int atcId)
		{
			int p = AtcService_getParent(vapi, atcId);
			if (p != 0)
			{
				return new Atc(p);
			}
			return null;
		}

		public Atc GetRootNode()
		{
			// The root node takes no id, only the session handle.
			int p = AtcService_getRootNode(vapi);
			if (p != 0)
			{
				return new Atc(p);
			}
			return null;
		}

		public AtcList SearchByCode(string code)
		{
			int p = AtcService_searchByCode(vapi, code);
			if (p != 0)
			{
				return new AtcList(p);
			}
			return null;
		}

		public AtcList SearchByCommonNameGroupId(int commonNameGroupId)
		{
			int p = AtcService_searchByCommonNameGroupId(vapi, commonNameGroupId);
			if (p != 0)
			{
				return new AtcList(p);
			}
			return null;
		}

		public Atc SearchById(int atcId)
		{
			int p = AtcService_searchById(vapi, atcId);
			if (p != 0)
			{
				return new Atc(p);
			}
			return null;
		}

		public AtcList SearchByName(string name)
		{
			int p = AtcService_searchByName(vapi, name);
			if (p != 0)
			{
				return new AtcList(p);
			}
			return null;
		}

		public AtcList SearchByProductId(int productId)
		{
			int p = AtcService_searchByProductId(vapi, productId);
			if (p != 0)
			{
				return new AtcList(p);
			}
			return null;
		}

	}

}
