/*
 * Exposes document queries from the native library, each taking the stored handle plus a pack,
 * product, UCD, common name group or document id. Every public method makes one native call and
 * maps a returned 0 to null. Any other value becomes a new DocumentList or a single Document
 * wrapper, which the service keeps no reference to and the caller may dispose. GetInstance has to
 * run first because each query passes the handle it sets as the first argument.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Services
{
    using DorroRo.Domain;

    public class DocumentService : AbstractDalverexService<DocumentService>
    {
		/// <summary>
		/// Native service handle, set by GetInstance and passed unchanged to every native call; it
		/// stays 0 until GetInstance runs.
		/// </summary>
		int vapi;

		/// <summary>
		/// Each entry point below returns an int handle that the matching public method treats as a
		/// list or a single document, taking 0 as no result.
		/// </summary>
		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getAllDocumentForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getAllDocumentForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getAllDocumentForUcdId(int vapi,int ucdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getBumForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getBumForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getBumForUcdId(int vapi,int ucdId);

		/// <summary>
		/// The type filter crosses as a pointer to a contiguous array of enum values, with its
		/// length in the next argument because native code cannot read a managed array's length.
		/// </summary>
		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getDocumentsByDocumentTypesForPackId(int vapi,DorroRo.Domain.DocumentType[] documentTypeList,int ndocumentTypeList,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getDocumentsByDocumentTypesForProductId(int vapi,DorroRo.Domain.DocumentType[] documentTypeList,int ndocumentTypeList,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getDocumentsByDocumentTypesForUcdId(int vapi,DorroRo.Domain.DocumentType[] documentTypeList,int ndocumentTypeList,int UcdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getFitForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getFitForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getFitForUcdId(int vapi,int ucdId);

		/// <summary>
		/// The public wrappers of the Mono and Vdf entry points, including the ForPackageId
		/// variants, treat the returned handle as a single document rather than a list.
		/// </summary>
		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getMonoForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getMonoForPackageId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getMonoForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getMonoForUcdId(int vapi,int ucdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getPgrForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getPgrForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getPgrForUcdId(int vapi,int ucdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getPttForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getPttForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getPttForUcdId(int vapi,int ucdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getVdfForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getVdfForPackageId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getVdfForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getVdfForUcdId(int vapi,int ucdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getDalverexRcpForPackId(int vapi,int packId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getDalverexRcpForProductId(int vapi,int productId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_getDalverexRcpForUcdId(int vapi,int ucdId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_searchByCommonNameGroupId(int vapi,int commonNameGroupId);

		[DllImport("dorroro.dll")]
		private extern static int DocumentService_searchById(int vapi,int documentId);

		/// <summary>
		/// Stores the native handle and returns this same object, so the instance is configured in
		/// place instead of a new service being created.
		/// </summary>
		internal override DocumentService GetInstance(int vapi)
		{
			this.vapi=vapi;
			return this;
		}
		/// <summary>
		/// Sets the pattern for every list query below: one native call with the stored handle, 0
		/// becomes null, and any other value is wrapped in a new DocumentList. A return of 0
		/// therefore gives null rather than an empty list, so callers must check before
		/// enumerating.
		/// </summary>
		public DorroRo.Domain.DocumentList GetAllDocumentForPackId(int packId)
		{
			int ret=DocumentService_getAllDocumentForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Same as GetAllDocumentForPackId, but keyed by product id.
		/// </summary>
		public DorroRo.Domain.DocumentList GetAllDocumentForProductId(int productId)
		{
			int ret=DocumentService_getAllDocumentForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Same again, keyed by UCD id.
		/// </summary>
		public DorroRo.Domain.DocumentList GetAllDocumentForUcdId(int ucdId)
		{
			int ret=DocumentService_getAllDocumentForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Bum queries follow the same 0-to-null rule, and the three variants differ only in which
		/// id is passed.
		/// </summary>
		public DorroRo.Domain.DocumentList GetBumForPackId(int packId)
		{
			int ret=DocumentService_getBumForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetBumForProductId(int productId)
		{
			int ret=DocumentService_getBumForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetBumForUcdId(int ucdId)
		{
			int ret=DocumentService_getBumForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Copies the sequence into an array so it can be marshalled with an explicit count. A null
		/// sequence throws ArgumentNullException from the List constructor before any native call,
		/// and an empty one passes a zero-length array with count 0.
		/// </summary>
		public DorroRo.Domain.DocumentList GetDocumentsByDocumentTypesForPackId(System.Collections.Generic.IEnumerable<DorroRo.Domain.DocumentType> documentTypeList,int packId)
		{
		int ret;
		DorroRo.Domain.DocumentType[] a_documentTypeList=new System.Collections.Generic.List<DorroRo.Domain.DocumentType>(documentTypeList).ToArray();
		ret=DocumentService_getDocumentsByDocumentTypesForPackId(vapi,a_documentTypeList,a_documentTypeList.Length,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Uses the same copy-and-count steps as the pack id variant, keyed by product id.
		/// </summary>
		public DorroRo.Domain.DocumentList GetDocumentsByDocumentTypesForProductId(System.Collections.Generic.IEnumerable<DorroRo.Domain.DocumentType> documentTypeList,int productId)
		{
		int ret;
		DorroRo.Domain.DocumentType[] a_documentTypeList=new System.Collections.Generic.List<DorroRo.Domain.DocumentType>(documentTypeList).ToArray();
		ret=DocumentService_getDocumentsByDocumentTypesForProductId(vapi,a_documentTypeList,a_documentTypeList.Length,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Same again for a UCD id, and the order of types in the sequence is kept in the array
		/// passed to native code.
		/// </summary>
		public DorroRo.Domain.DocumentList GetDocumentsByDocumentTypesForUcdId(System.Collections.Generic.IEnumerable<DorroRo.Domain.DocumentType> documentTypeList,int UcdId)
		{
		int ret;
		DorroRo.Domain.DocumentType[] a_documentTypeList=new System.Collections.Generic.List<DorroRo.Domain.DocumentType>(documentTypeList).ToArray();
		ret=DocumentService_getDocumentsByDocumentTypesForUcdId(vapi,a_documentTypeList,a_documentTypeList.Length,UcdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Fit queries return lists, and as elsewhere a 0 handle yields null rather than an empty
		/// list.
		/// </summary>
		public DorroRo.Domain.DocumentList GetFitForPackId(int packId)
		{
			int ret=DocumentService_getFitForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetFitForProductId(int productId)
		{
			int ret=DocumentService_getFitForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetFitForUcdId(int ucdId)
		{
			int ret=DocumentService_getFitForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Returns a single Document, not a list: 0 maps to null, and any other value becomes a new
		/// wrapper that holds the handle.
		/// </summary>
		public DorroRo.Domain.Document GetMonoForPackId(int packId)
		{
			int ret=DocumentService_getMonoForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		/// <summary>
		/// Calls the ForPackageId entry point, a separate native function from GetMonoForPackId,
		/// although both take an id named packId here.
		/// </summary>
		public DorroRo.Domain.Document GetMonoForPackageId(int packId)
		{
			int ret=DocumentService_getMonoForPackageId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		public DorroRo.Domain.Document GetMonoForProductId(int productId)
		{
			int ret=DocumentService_getMonoForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		public DorroRo.Domain.Document GetMonoForUcdId(int ucdId)
		{
			int ret=DocumentService_getMonoForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		/// <summary>
		/// Pgr lists are keyed by pack id, and null means the native call returned 0.
		/// </summary>
		public DorroRo.Domain.DocumentList GetPgrForPackId(int packId)
		{
			int ret=DocumentService_getPgrForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetPgrForProductId(int productId)
		{
			int ret=DocumentService_getPgrForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetPgrForUcdId(int ucdId)
		{
			int ret=DocumentService_getPgrForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Ptt lists follow the same mapping, and each call produces a new DocumentList even when
		/// the same id is repeated.
		/// </summary>
		public DorroRo.Domain.DocumentList GetPttForPackId(int packId)
		{
			int ret=DocumentService_getPttForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetPttForProductId(int productId)
		{
			int ret=DocumentService_getPttForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetPttForUcdId(int ucdId)
		{
			int ret=DocumentService_getPttForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Single-document Vdf lookup, where a zero result gives null.
		/// </summary>
		public DorroRo.Domain.Document GetVdfForPackId(int packId)
		{
			int ret=DocumentService_getVdfForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		/// <summary>
		/// Uses the separate ForPackageId native function, parallel to GetMonoForPackageId.
		/// </summary>
		public DorroRo.Domain.Document GetVdfForPackageId(int packId)
		{
			int ret=DocumentService_getVdfForPackageId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		public DorroRo.Domain.Document GetVdfForProductId(int productId)
		{
			int ret=DocumentService_getVdfForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		public DorroRo.Domain.Document GetVdfForUcdId(int ucdId)
		{
			int ret=DocumentService_getVdfForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
		/// <summary>
		/// Returns a list, unlike the single-document Mono and Vdf lookups.
		/// </summary>
		public DorroRo.Domain.DocumentList GetDalverexRcpForPackId(int packId)
		{
			int ret=DocumentService_getDalverexRcpForPackId(vapi,packId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetDalverexRcpForProductId(int productId)
		{
			int ret=DocumentService_getDalverexRcpForProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		public DorroRo.Domain.DocumentList GetDalverexRcpForUcdId(int ucdId)
		{
			int ret=DocumentService_getDalverexRcpForUcdId(vapi,ucdId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Searches by common name group id and returns a list, or null on a zero result.
		/// </summary>
		public DorroRo.Domain.DocumentList SearchByCommonNameGroupId(int commonNameGroupId)
		{
			int ret=DocumentService_searchByCommonNameGroupId(vapi,commonNameGroupId);
			return (ret==0) ? null : new DorroRo.Domain.DocumentList(ret);;
		}
		/// <summary>
		/// Looking up by document id returns at most one Document, and 0 maps to null.
		/// </summary>
		public DorroRo.Domain.Document SearchById(int documentId)
		{
			int ret=DocumentService_searchById(vapi,documentId);
			return (ret==0) ? null : new DorroRo.Domain.Document(ret);;
		}
	}
}
