using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
	/// <summary>
	/// Browses the classification tree: root, parent, children, and searches by id, name or
	/// product.
	/// </summary>
	public class DalverexService : AbstractDalverexService<DalverexService>
	{
		[DllImport("dorroro.dll")]
		static extern int DalverexService_getChildren(int vapi, int dalverexId);

		[DllImport("dorroro.dll")]
		static extern int DalverexService_getParent(int vapi, int dalverexId);

		[DllImport("dorroro.dll")]
		static extern int DalverexService_getRootNode(int vapi);

		[DllImport("dorroro.dll")]
		static extern int DalverexService_searchById(int vapi, int dalverexId);

		[DllImport("dorroro.dll")]
		static extern int DalverexService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

		[DllImport("dorroro.dll")]
		static extern int DalverexService_searchByProductId(int vapi, int productId);

		private int vapi;

		/// <summary>
		/// Binds the service to the native session used by every call below.
		/// </summary>
		internal override DalverexService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <param name="dalverexId">dalverexId</param>
		/// <returns>A dalverex list</returns>
		public DalverexList GetChildren(int dalverexId)
		{
			// A zero handle gives null rather than an empty list, so callers must check for null
			// before iterating.
			int instance = DalverexService_getChildren(vapi, dalverexId);
			if (instance != 0) return new DalverexList(instance);
			else return null;
		}

		/// <param name="dalverexId">dalverexId</param>
		/// <returns>A dalverex</returns>
		public Dalverex GetParent(int dalverexId)
		{
			// Returns null when the native call gives no parent handle, for example above the root
			// node.
			int instance = DalverexService_getParent(vapi, dalverexId);
			if (instance != 0) return new Dalverex(instance);
			else return null;
		}

		/// <returns>A dalverex</returns>
		public Dalverex GetRootNode()
		{
			// The starting point for walking the tree downward with GetChildren.
			int instance = DalverexService_getRootNode(vapi);
			if (instance != 0) return new Dalverex(instance);
			else return null;
		}

		/// <summary>
		/// Search dalverex by id<br/>
		///<br/>
		/// Call :<br/>
		///		GET /vidals/[dalverexId]
		/// </summary>
		/// <param name="dalverexId">dalverexId</param>
		/// <returns>A dalverex</returns>
		public Dalverex SearchById(int dalverexId)
		{
			// A zero handle means no node has this id.
			int instance = DalverexService_searchById(vapi, dalverexId);
			if (instance != 0) return new Dalverex(instance);
			else return null;
		}

		/// <summary>
		/// Search dalverex by name<br/>
		///<br/>
		/// Call :<br/>
		///		GET /dalverex?name=[name]
		/// </summary>
		/// <param name="name">dalverex name</param>
		/// <returns>A dalverex list</returns>
		public DalverexList SearchByName(string name)
		{
			// The name is marshalled as ANSI; several nodes can match, so the result is a list.
			int instance = DalverexService_searchByName(vapi, name);
			if (instance != 0) return new DalverexList(instance);
			else return null;
		}

		/// <summary>
		/// Search vidals by productId<br/>
		///<br/>
		/// Call :<br/>
		///		GET /products/[productId]/vidals
		/// </summary>
		/// <param name="productId">productId</param>
		/// <returns>A dalverex list</returns>
		public DalverexList SearchByProductId(int productId)
		{
			// One product can map to several nodes, so the result is a list, and a zero handle
			// becomes null.
			int instance = DalverexService_searchByProductId(vapi, productId);
			if (instance != 0) return new DalverexList(instance);
			else return null;
		}

	}

}
