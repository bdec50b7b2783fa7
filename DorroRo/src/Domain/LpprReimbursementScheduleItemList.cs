/*
 * Presents a native list of reimbursement-schedule entries as a typed list. The constructor hands
 * the base class the list handle with the native get-item, get-count and release functions.
 * GetInstance turns each raw item handle into a LpprReimbursementScheduleItem.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class LpprReimbursementScheduleItemList : AbstractDalverexList<LpprReimbursementScheduleItem> {

	internal LpprReimbursementScheduleItemList(int pointer) : base (pointer, new GetItemDelegate (LpprReimbursementScheduleItemList_getItem), new GetCountDelegate (LpprReimbursementScheduleItemList_getCount), new ReleaseDelegate (LpprReimbursementScheduleItemList_release))
	{}

	internal override LpprReimbursementScheduleItem GetInstance(int value)
	{
		// Each call builds a new wrapper around the given item handle.
		return new LpprReimbursementScheduleItem(value);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementScheduleItemList_getItem(int list, int index);

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementScheduleItemList_getCount(int list);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprReimbursementScheduleItemList_release(int list);

	public void	Dispose()
	{
		// Releases the native list and then zeroes the handle.
		LpprReimbursementScheduleItemList_release(_pointer);

		_pointer = 0;
	}
}
}
