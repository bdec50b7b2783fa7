/*
 * Exposes CIM-10 lookups over a native session handle. Each public method passes vapi and its
 * arguments to one dorroro.dll export. A nonzero result is wrapped as a Cim10, a Cim10List, a
 * PagedResultCim10, a ContraIndicationList or an IndicationGroupList, and 0 becomes null.
 * GetInstance must be called first so that vapi is set.
 */
using DorroRo.Domain;
using System.Runtime.InteropServices;

namespace DorroRo.Services {
	public class Cim10Service : AbstractDalverexService<Cim10Service> {

		/// <summary>
		/// vapi holds the native session handle for every call and is 0 until GetInstance runs.
		/// </summary>
		private int vapi;

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getAllCim10s(int vapi,int pageNumber, int pageSize);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getChildren(int vapi, int cim10Id);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getCim10sByGIPMSIFiltered(int vapi, int indicationGroupId);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getContraIndication(int vapi, int cim10Id);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getIndicationGroup(int vapi, int cim10Id);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getParent(int vapi, int cim10Id);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_getRootNode(int vapi);

		/// <summary>
		/// LPStr sends the code as a null-terminated ANSI string.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_searchByContraIndicationId(int vapi, int contraIndicationId);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_searchById(int vapi, int cim10Id);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_searchByIndicationGroupId(int vapi, int indicationGroupId);

		[DllImport("dorroro.dll")]
		private static extern int Cim10Service_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

		/// <summary>
		/// GetInstance stores the session handle and returns this same object.
		/// </summary>
		internal override Cim10Service GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		public PagedResultCim10 GetAllCim10s(int pageNumber, int pageSize)
		{
			// Paging arguments are forwarded without validation, and a zero handle returns null
			// rather than an empty page.
			int p = Cim10Service_getAllCim10s(vapi, pageNumber, pageSize);
			if (p != 0)
			{
				return new PagedResultCim10(p);
			}
			return null;
		}

		public Cim10List GetChildren(int cim10Id)
		{
			int p = Cim10Service_getChildren(vapi, cim10Id);
			if (p != 0)
			{
				return new Cim10List(p);
			}
			return null;
		}

		/// <summary>
		/// This method and SearchByIndicationGroupId both take an indication group id but use
		/// different native exports and return separate lists.
		/// </summary>
		public Cim10List GetCim10sByGIPMSIFiltered(int indicationGroupId)
		{
			int p = Cim10Service_getCim10sByGIPMSIFiltered(vapi, indicationGroupId);
			if (p != 0)
			{
				return new Cim10List(p);
			}
			return null;
		}

		/// <summary>
		/// The result is a list of contra-indication wrappers, not Cim10 items.
		/// </summary>
		public ContraIndicationList GetContraIndication(int cim10Id)
		{
			int p = Cim10Service_getContraIndication(vapi, cim10Id);
			if (p != 0)
			{
				return new ContraIndicationList(p);
			}
			return null;
		}

		/// <summary>
		/// This returns the indication groups for one Cim10 id, wrapped in an IndicationGroupList.
		/// </summary>
		public IndicationGroupList GetIndicationGroup(int cim10Id)
		{
			int p = Cim10Service_getIndicationGroup(vapi, cim10Id);
			if (p != 0)
			{
				return new IndicationGroupList(p);
			}
			return null;
		}

		public Cim10 GetParent(int cim10Id)
		{
			// A zero result, such as for a node with no parent, gives null.
			int p = Cim10Service_getParent(vapi, cim10Id);
			if (p != 0)
			{
				return new Cim10(p);
			}
			return null;
		}

		public Cim10 GetRootNode()
		{
			int p = Cim10Service_getRootNode(vapi);
			if (p != 0)
			{
				return new Cim10(p);
			}
			return null;
		}

		public Cim10List SearchByCode(string code)
		{
			int p = Cim10Service_searchByCode(vapi, code);
			if (p != 0)
			{
				return new Cim10List(p);
			}
			return null;
		}

		public Cim10List SearchByContraIndicationId(int contraIndicationId)
		{
			int p = Cim10Service_searchByContraIndicationId(vapi, contraIndicationId);
			if (p != 0)
			{
				return new Cim10List(p);
			}
			return null;
		}

		public Cim10 SearchById(int cim10Id)
		{
			// A single record is returned here, while the code and name searches return lists.
			int p = Cim10Service_searchById(vapi, cim10Id);
			if (p != 0)
			{
				return new Cim10(p);
			}
			return null;
		}

		public Cim10List SearchByIndicationGroupId(int indicationGroupId)
		{
			int p = Cim10Service_searchByIndicationGroupId(vapi, indicationGroupId);
			if (p != 0)
			{
				return new Cim10List(p);
			}
			return null;
		}

		public Cim10List SearchByName(string name)
		{
			// LPStr sends the name as a null-terminated ANSI string, and a nonzero handle is
			// wrapped as a Cim10List.
			int p = Cim10Service_searchByName(vapi, name);
			if (p != 0)
			{
				return new Cim10List(p);
			}
			return null;
		}

	}

}
