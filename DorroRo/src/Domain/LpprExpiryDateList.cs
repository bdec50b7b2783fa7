/*
 * Exposes a native list of LPPR expiry-date records as a typed list. The base class gets the
 * dorroro.dll item, count and release functions.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste d'LpprExpiryDate
	/// </summary>
	public class LpprExpiryDateList : AbstractDalverexList<LpprExpiryDate>
	{
		[DllImport("dorroro.dll")]
		internal static extern int LpprExpiryDateList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int LpprExpiryDateList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void LpprExpiryDateList_release(int list);

		internal LpprExpiryDateList(int pointer)
			: base( pointer, 
				 	new LpprExpiryDateList.GetItemDelegate(LpprExpiryDateList.LpprExpiryDateList_getItem), 
					new LpprExpiryDateList.GetCountDelegate(LpprExpiryDateList.LpprExpiryDateList_getCount), 
					new LpprExpiryDateList.ReleaseDelegate(LpprExpiryDateList.LpprExpiryDateList_release)
				)
		{
		}

		internal override LpprExpiryDate GetInstance(int value)
		{
			// Wraps the handle as given; a 0 value is not turned into null here.
			return  new LpprExpiryDate(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			LpprExpiryDateList_release(this._pointer);
			// Releases the native list and zeroes the handle, so later calls pass 0.
			this._pointer = 0;
		}
	}
}
