/*
 * Wraps a native record that pairs an Lppr with its registration and a reimbursement schedule.
 * Each getter fetches a fresh handle from dorroro.dll and wraps it in a new object. Dispose or the
 * finalizer releases the record's own handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class LpprReimbursementCouple : DalverexBean {

	internal LpprReimbursementCouple(int pointer) : base (pointer) {}

	~LpprReimbursementCouple() {
		LpprReimbursementCouple_release(_pointer);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementCouple_getLppr(int instance);

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementCouple_getLpprRegistration(int instance);

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementCouple_getLpprReimbursementScheduleItemList(int instance);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprReimbursementCouple_release(int list);

	public void	Dispose()
	{
		LpprReimbursementCouple_release(_pointer);

		_pointer = 0;
	}

	public Lppr	Lppr {
		get {
			int	p = LpprReimbursementCouple_getLppr(_pointer);

			// A zero handle means there is no linked Lppr, so the getter returns null instead of a
			// wrapper.
			if (p != 0) {
				return new Lppr(p);
			} else {
				return null;
			}
		}}

	public LpprRegistration	LpprRegistration {
		get {
			int	p = LpprReimbursementCouple_getLpprRegistration(_pointer);

			if (p != 0) {
				return new LpprRegistration(p);
			} else {
				return null;
			}
		}}

	public LpprReimbursementScheduleItemList	LpprReimbursementScheduleItemList {
		get {
			// Unlike the other getters this one has no zero check, so it always returns a list
			// object wrapping whatever handle the native call gives back.
			return new LpprReimbursementScheduleItemList(LpprReimbursementCouple_getLpprReimbursementScheduleItemList(_pointer));
		}}
}
}
