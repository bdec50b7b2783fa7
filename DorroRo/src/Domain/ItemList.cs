/*
 * Exposes a native list of items as a typed list, giving the base class the dorroro.dll item,
 * count and release functions. Each raw handle is wrapped as an Item through GetInstance.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste d'Item
	/// </summary>
	public class ItemList : AbstractDalverexList<Item>
	{
		[DllImport("dorroro.dll")]
		internal static extern int ItemList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ItemList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ItemList_release(int list);

		internal ItemList(int pointer)
			: base( pointer, 
				 	new ItemList.GetItemDelegate(ItemList.ItemList_getItem), 
					new ItemList.GetCountDelegate(ItemList.ItemList_getCount), 
					new ItemList.ReleaseDelegate(ItemList.ItemList_release)
				)
		{
		}

		internal override Item GetInstance(int value)
		{
			// No zero check: a 0 handle still becomes an Item.
			return  new Item(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			ItemList_release(this._pointer);
			// Releases the native list and zeroes the handle, so later calls pass 0.
			this._pointer = 0;
		}
	}
}
