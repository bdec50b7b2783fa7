/*
 * Exposes a native list of LpprCompositions records as a typed list. The base class is handed the
 * dorroro.dll functions to read an item by index, count the items and release the list.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste d'LpprCompositions
	/// </summary>
	public class LpprCompositionsList : AbstractDalverexList<LpprCompositions>
	{
		[DllImport("dorroro.dll")]
		internal static extern int LpprCompositionsList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int LpprCompositionsList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void LpprCompositionsList_release(int list);

		internal LpprCompositionsList(int pointer)
			: base( pointer, 
				 	new LpprCompositionsList.GetItemDelegate(LpprCompositionsList.LpprCompositionsList_getItem), 
					new LpprCompositionsList.GetCountDelegate(LpprCompositionsList.LpprCompositionsList_getCount), 
					new LpprCompositionsList.ReleaseDelegate(LpprCompositionsList.LpprCompositionsList_release)
				)
		{
		}

		internal override LpprCompositions GetInstance(int value)
		{
			// Wraps the handle as given, with no zero check, so a 0 value still yields an object.
			return  new LpprCompositions(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			LpprCompositionsList_release(this._pointer);
			// Releases the native list and zeroes the handle, so later calls pass 0.
			this._pointer = 0;
		}
	}
}
