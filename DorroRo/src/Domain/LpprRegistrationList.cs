/*
 * Exposes a native list of registration records through the shared list base class. It passes the
 * list handle and the native item, count and release functions to the base, and wraps each item
 * handle as an LpprRegistration.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class LpprRegistrationList : AbstractDalverexList<LpprRegistration> {

	internal LpprRegistrationList(int pointer) : base (pointer, new GetItemDelegate (LpprRegistrationList_getItem), new GetCountDelegate (LpprRegistrationList_getCount), new ReleaseDelegate (LpprRegistrationList_release))
	{}

	internal override LpprRegistration GetInstance(int value)
	{
		// Each call creates a new wrapper for the raw item handle it is given.
		return new LpprRegistration(value);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprRegistrationList_getItem(int list, int index);

	[DllImport("dorroro.dll")]
	internal static extern int	LpprRegistrationList_getCount(int list);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprRegistrationList_release(int list);

	public void	Dispose()
	{
		LpprRegistrationList_release(_pointer);

		_pointer = 0;
	}
}
}
