/*
 * Wraps a native record that pairs an item with its compositions, read on demand through the
 * handle in _pointer. Compositions always comes back as a new CompositionList, while Item maps a
 * zero handle to null. Dispose or the finalizer gives the record back to the native side.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe ItemCompositionsCouple
	/// </summary>
	public class ItemCompositionsCouple : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int ItemCompositionsCouple_getCompositions(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int ItemCompositionsCouple_getItem(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void ItemCompositionsCouple_release(int list);

		internal ItemCompositionsCouple(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~ItemCompositionsCouple()
		{
			ItemCompositionsCouple_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			ItemCompositionsCouple_release(this._pointer);
			// Zeroing the handle means the finalizer and any later getter pass 0.
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne le compositions
		/// </summary>
		public CompositionList Compositions
		{
		 get {
			 // No zero check here: a 0 handle still yields a CompositionList object, so emptiness
			 // must be judged from the list itself.
			 return new CompositionList(ItemCompositionsCouple_getCompositions(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne le item
		/// </summary>
		public Item Item
		{
		 get {
			 int p = ItemCompositionsCouple_getItem(this._pointer);
			 // A zero handle means there is no item; any other value is wrapped in a new Item on
			 // every read.
			 if (p != 0) {
				 return new Item(p);
			 }
			 return null;
		 }
		}
	}
}
