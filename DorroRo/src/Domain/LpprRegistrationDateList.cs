/*
 * Exposes a native list of registration-date records as a typed list. The base class gets the list
 * handle plus the native get-item, get-count and release functions, and GetInstance wraps each raw
 * item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class LpprRegistrationDateList : AbstractDalverexList<LpprRegistrationDate> {

	internal LpprRegistrationDateList(int pointer) : base (pointer, new GetItemDelegate (LpprRegistrationDateList_getItem), new GetCountDelegate (LpprRegistrationDateList_getCount), new ReleaseDelegate (LpprRegistrationDateList_release))
	{}

	internal override LpprRegistrationDate GetInstance(int value)
	{
		// Each call creates a new wrapper around the given item handle.
		return new LpprRegistrationDate(value);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprRegistrationDateList_getItem(int list, int index);

	[DllImport("dorroro.dll")]
	internal static extern int	LpprRegistrationDateList_getCount(int list);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprRegistrationDateList_release(int list);

	public void	Dispose()
	{
		LpprRegistrationDateList_release(_pointer);

		_pointer = 0;
	}
}
}
