/*
 * Exposes a native list of Lppr records as a typed list, giving the base class the dorroro.dll
 * item, count and release functions. Each raw handle is wrapped through GetInstance.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste de Lppr
	/// </summary>
	public class LpprList : AbstractDalverexList<Lppr>
	{
		[DllImport("dorroro.dll")]
		internal static extern int LpprList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int LpprList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void LpprList_release(int list);

		internal LpprList(int pointer)
			: base( pointer, 
				 	new LpprList.GetItemDelegate(LpprList.LpprList_getItem), 
					new LpprList.GetCountDelegate(LpprList.LpprList_getCount), 
					new LpprList.ReleaseDelegate(LpprList.LpprList_release)
				)
		{
		}

		internal override Lppr GetInstance(int value)
		{
			// No zero check: a 0 handle still becomes an Lppr.
			return  new Lppr(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			LpprList_release(this._pointer);
			// Releases the native list and zeroes the handle, so later calls pass 0.
			this._pointer = 0;
		}
	}
}
