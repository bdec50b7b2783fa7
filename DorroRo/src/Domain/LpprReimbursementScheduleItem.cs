/*
 * Wraps one native reimbursement-schedule entry, reading its reference, start date and three price
 * figures on every access. The price properties return the native float unchanged, and the date is
 * converted from Unix seconds. Dispose or the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{

public class LpprReimbursementScheduleItem : DalverexBean {

	internal LpprReimbursementScheduleItem(int pointer) : base (pointer) {}

	~LpprReimbursementScheduleItem() {
		LpprReimbursementScheduleItem_release(_pointer);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprReimbursementScheduleItem_getReference(int instance);

	[DllImport("dorroro.dll")]
	internal static extern float	LpprReimbursementScheduleItem_getRefundBase(int instance);

	[DllImport("dorroro.dll")]
	internal static extern float	LpprReimbursementScheduleItem_getSalePriceLimit(int instance);

	[DllImport("dorroro.dll")]
	internal static extern long	LpprReimbursementScheduleItem_getStartDate(int instance);

	[DllImport("dorroro.dll")]
	internal static extern float	LpprReimbursementScheduleItem_getTransferPrice(int instance);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprReimbursementScheduleItem_release(int list);

	public void	Dispose()
	{
		LpprReimbursementScheduleItem_release(_pointer);

		_pointer = 0;
	}

	public Reference	Reference {
		get {
			// A zero handle means the entry has no reference, and the getter maps it to null.
			int	p = LpprReimbursementScheduleItem_getReference(_pointer);

			if (p != 0) {
				return new Reference(p);
			} else {
				return null;
			}
		}}

	public float	RefundBase {
		get {
			// The float comes straight from the native call with no rounding or conversion, so
			// callers see single-precision values.
			return LpprReimbursementScheduleItem_getRefundBase(_pointer);
		}}

	public float	SalePriceLimit {
		get {
			return LpprReimbursementScheduleItem_getSalePriceLimit(_pointer);
		}}

	public DateTime	StartDate {
		get {
			long	p = LpprReimbursementScheduleItem_getStartDate(_pointer);

			// The value is read as Unix seconds in UTC, so 3600 becomes 1970-01-01 01:00 UTC. Zero
			// is treated as no date and yields DateTime's default value.
			if (p != 0) {
				return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(p);
			} else {
				return new DateTime();
			}
		}}

	public float	TransferPrice {
		get {
			return LpprReimbursementScheduleItem_getTransferPrice(_pointer);
		}}
}
}
