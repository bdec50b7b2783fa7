/*
 * Exposes a native list of interaction results as a typed list. The base class gets the
 * dorroro.dll item, count and release functions, and each raw item handle is wrapped as an
 * InteractionResult through GetInstance.
 */
using System.Runtime.InteropServices;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// Liste d'InteractionResult
	/// </summary>
	public class InteractionResultList : AbstractDalverexList<InteractionResult>
	{
		[DllImport("dorroro.dll")]
		internal static extern int InteractionResultList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int InteractionResultList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void InteractionResultList_release(int list);

		internal InteractionResultList(int pointer)
			: base( pointer, 
				 	new InteractionResultList.GetItemDelegate(InteractionResultList.InteractionResultList_getItem), 
					new InteractionResultList.GetCountDelegate(InteractionResultList.InteractionResultList_getCount), 
					new InteractionResultList.ReleaseDelegate(InteractionResultList.InteractionResultList_release)
				)
		{
		}

		/// <summary>
		/// No zero check: a 0 handle still yields an InteractionResult object.
		/// </summary>
		internal override InteractionResult GetInstance(int value)
		{
			return  new InteractionResult(value);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the native list and zeroes the handle, so later calls pass 0.
			InteractionResultList_release(this._pointer);
			this._pointer = 0;
		}
	}
}
