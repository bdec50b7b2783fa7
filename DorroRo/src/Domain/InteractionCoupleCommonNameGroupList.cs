/*
 * Exposes a native list of interaction couple records as a typed list. The base class is given the
 * three dorroro.dll functions that read an item by index, count the items and release the list.
 * Items come back as raw handles and are wrapped one at a time through GetInstance.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste d'InteractionCoupleCommonNameGroup
	/// </summary>
	public class InteractionCoupleCommonNameGroupList : AbstractDalverexList<InteractionCoupleCommonNameGroup>
	{
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroupList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroupList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void InteractionCoupleCommonNameGroupList_release(int list);

		internal InteractionCoupleCommonNameGroupList(int pointer)
			: base( pointer, 
				 	new InteractionCoupleCommonNameGroupList.GetItemDelegate(InteractionCoupleCommonNameGroupList.InteractionCoupleCommonNameGroupList_getItem), 
					new InteractionCoupleCommonNameGroupList.GetCountDelegate(InteractionCoupleCommonNameGroupList.InteractionCoupleCommonNameGroupList_getCount), 
					new InteractionCoupleCommonNameGroupList.ReleaseDelegate(InteractionCoupleCommonNameGroupList.InteractionCoupleCommonNameGroupList_release)
				)
		{
		}

		/// <summary>
		/// Wraps the handle as given, with no zero check, unlike the bean getters that map 0 to
		/// null.
		/// </summary>
		internal override InteractionCoupleCommonNameGroup GetInstance(int value)
		{
			return  new InteractionCoupleCommonNameGroup(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the native list and zeroes the handle, so any later call passes 0.
			InteractionCoupleCommonNameGroupList_release(this._pointer);
			this._pointer = 0;
		}
	}
}
