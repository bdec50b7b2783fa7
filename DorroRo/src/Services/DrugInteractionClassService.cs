/*
 * Exposes drug interaction class queries from the native library over a handle stored by
 * GetInstance. Each public method passes that handle and one argument to a native function, and
 * returns null when the call yields 0. Otherwise it wraps the value in a new object that the
 * caller owns. Depending on the query, the result is a single DrugInteractionClass, a
 * DrugInteractionClassList, a DrugInteractionClassSeverityCoupleList or a
 * CommonNameGroupDrugInteractionClassList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Services
{
    using DorroRo.Domain;

    public class DrugInteractionClassService : AbstractDalverexService<DrugInteractionClassService>
    {
		/// <summary>
		/// Native handle shared by every query, which stays 0 until GetInstance stores it.
		/// </summary>
		int vapi;

		[DllImport("dorroro.dll")]
		private extern static int DrugInteractionClassService_searchAllInteractingClassesWithDrugInteractionClassId(int vapi,int drugInteractionClassId);

		[DllImport("dorroro.dll")]
		private extern static int DrugInteractionClassService_searchByCommonNameGroupId(int vapi,int commonNameGroupId);

		[DllImport("dorroro.dll")]
		private extern static int DrugInteractionClassService_searchById(int vapi,int drugInteractionClassId);

		[DllImport("dorroro.dll")]
		private extern static int DrugInteractionClassService_searchByInteractionId(int vapi,int interactionId);

		/// <summary>
		/// The name crosses as a null-terminated ANSI string, and a null string passes a null
		/// pointer.
		/// </summary>
		[DllImport("dorroro.dll")]
		private extern static int DrugInteractionClassService_searchByName(int vapi,[MarshalAs(UnmanagedType.LPStr)] string name);

		[DllImport("dorroro.dll")]
		private extern static int DrugInteractionClassService_searchByProductId(int vapi,int productId);

		/// <summary>
		/// Stores the handle and returns this, so the object configures itself in place.
		/// </summary>
		internal override DrugInteractionClassService GetInstance(int vapi)
		{
			this.vapi=vapi;
			return this;
		}
		/// <summary>
		/// Returns a DrugInteractionClassSeverityCoupleList for the given class id, or null when
		/// the native call returns 0.
		/// </summary>
		public DorroRo.Domain.DrugInteractionClassSeverityCoupleList SearchAllInteractingClassesWithDrugInteractionClassId(int drugInteractionClassId)
		{
			int ret=DrugInteractionClassService_searchAllInteractingClassesWithDrugInteractionClassId(vapi,drugInteractionClassId);
			return (ret==0) ? null : new DorroRo.Domain.DrugInteractionClassSeverityCoupleList(ret);;
		}
		public DorroRo.Domain.CommonNameGroupDrugInteractionClassList SearchByCommonNameGroupId(int commonNameGroupId)
		{
			int ret=DrugInteractionClassService_searchByCommonNameGroupId(vapi,commonNameGroupId);
			return (ret==0) ? null : new DorroRo.Domain.CommonNameGroupDrugInteractionClassList(ret);;
		}
		public DorroRo.Domain.DrugInteractionClass SearchById(int drugInteractionClassId)
		{
			int ret=DrugInteractionClassService_searchById(vapi,drugInteractionClassId);
			return (ret==0) ? null : new DorroRo.Domain.DrugInteractionClass(ret);;
		}
		public DorroRo.Domain.DrugInteractionClassList SearchByInteractionId(int interactionId)
		{
			int ret=DrugInteractionClassService_searchByInteractionId(vapi,interactionId);
			return (ret==0) ? null : new DorroRo.Domain.DrugInteractionClassList(ret);;
		}
		/// <summary>
		/// Passes name through the LPStr marshalling declared above; 0 from the native search gives
		/// null, and any other value gives a new DrugInteractionClassList.
		/// </summary>
		public DorroRo.Domain.DrugInteractionClassList SearchByName(string name)
		{
			int ret=DrugInteractionClassService_searchByName(vapi,name);
			return (ret==0) ? null : new DorroRo.Domain.DrugInteractionClassList(ret);;
		}
		public DorroRo.Domain.DrugInteractionClassList SearchByProductId(int productId)
		{
			int ret=DrugInteractionClassService_searchByProductId(vapi,productId);
			return (ret==0) ? null : new DorroRo.Domain.DrugInteractionClassList(ret);;
		}
	}
}
