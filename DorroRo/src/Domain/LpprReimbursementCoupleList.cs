/*
 * Presents a native list of reimbursement couples as a typed list. The base class receives the
 * list handle and the native item, count and release functions, and GetInstance builds a
 * LpprReimbursementCouple around each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class LpprReimbursementCoupleList : AbstractDalverexList<LpprReimbursementCouple> {

	internal LpprReimbursementCoupleList(int pointer) : base (pointer, new GetItemDelegate (LpprReimbursementCoupleList_getItem), new GetCountDelegate (LpprReimbursementCoupleList_getCount), new ReleaseDelegate (LpprReimbursementCoupleList_release))
	{}

	internal override LpprReimbursementCouple GetInstance(int value)
	{
		// Each call wraps the raw item handle in a new object.
		return new LpprReimbursementCouple(value);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementCoupleList_getItem(int list, int index);

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementCoupleList_getCount(int list);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprReimbursementCoupleList_release(int list);

	public void	Dispose()
	{
		// Releases the native list and clears the handle, so later calls from this object pass 0.
		LpprReimbursementCoupleList_release(_pointer);

		_pointer = 0;
	}
}
}
