/*
 * Wraps a native registration-date record identified by an int handle. Each property read calls
 * into dorroro.dll, so no value is cached. Dispose or the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{

public class LpprRegistrationDate : DalverexBean {

	internal LpprRegistrationDate(int pointer) : base (pointer) {}

	~LpprRegistrationDate() {
		LpprRegistrationDate_release(_pointer);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	LpprRegistrationDate_getReference(int instance);

	[DllImport("dorroro.dll")]
	internal static extern long	LpprRegistrationDate_getStartDate(int instance);

	[DllImport("dorroro.dll")]
	internal static extern void	LpprRegistrationDate_release(int list);

	public void	Dispose()
	{
		// Dispose releases the handle directly and clears it, so any later native call from this
		// object passes 0 instead of the released value.
		LpprRegistrationDate_release(_pointer);

		_pointer = 0;
	}

	public Reference	Reference {
		get {
			int	p = LpprRegistrationDate_getReference(_pointer);

			if (p != 0) {
				return new Reference(p);
			} else {
				return null;
			}
		}}

	public DateTime	StartDate {
		get {
			long	p = LpprRegistrationDate_getStartDate(_pointer);

			// The native value is seconds since the Unix epoch in UTC, so 86400 gives 1970-01-02
			// 00:00 UTC, while 0 gives DateTime's default value rather than 1970-01-01.
			if (p != 0) {
				return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(p);
			} else {
				return new DateTime();
			}
		}}
}
}
