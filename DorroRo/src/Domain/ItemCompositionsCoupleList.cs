/*
 * Exposes a native list of item-and-compositions records as a typed list. The base class is handed
 * the dorroro.dll functions to read an item by index, count the items and release the list.
 * GetInstance wraps each raw handle.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste d'ItemCompositionsCouple
	/// </summary>
	public class ItemCompositionsCoupleList : AbstractDalverexList<ItemCompositionsCouple>
	{
		[DllImport("dorroro.dll")]
		internal static extern int ItemCompositionsCoupleList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ItemCompositionsCoupleList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ItemCompositionsCoupleList_release(int list);

		internal ItemCompositionsCoupleList(int pointer)
			: base( pointer, 
				 	new ItemCompositionsCoupleList.GetItemDelegate(ItemCompositionsCoupleList.ItemCompositionsCoupleList_getItem), 
					new ItemCompositionsCoupleList.GetCountDelegate(ItemCompositionsCoupleList.ItemCompositionsCoupleList_getCount), 
					new ItemCompositionsCoupleList.ReleaseDelegate(ItemCompositionsCoupleList.ItemCompositionsCoupleList_release)
				)
		{
		}

		internal override ItemCompositionsCouple GetInstance(int value)
		{
			// Wraps the handle as given, including 0, unlike the Item getter, which returns null
			// for 0.
			return  new ItemCompositionsCouple(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			ItemCompositionsCoupleList_release(this._pointer);
			// Releases the native list and zeroes the handle, so later calls pass 0.
			this._pointer = 0;
		}
	}
}
