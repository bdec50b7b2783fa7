/*
 * Wraps a native record that ties a pack to its price schedule and its reimbursement schedule.
 * Each property calls dorroro.dll with the stored handle and returns a new wrapper on every read.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackageReimbursementCouple : DalverexBean {
		[DllImport("dorroro.dll")]
		internal static extern int PackageReimbursementCouple_getPack(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackageReimbursementCouple_getPriceScheduleItemList(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackageReimbursementCouple_getReimbursementScheduleItemList(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void PackageReimbursementCouple_release(int list);
		internal PackageReimbursementCouple(int pointer) : base (pointer) {}

		~PackageReimbursementCouple() {
			PackageReimbursementCouple_release(_pointer);
		}

		public void Dispose() {
			PackageReimbursementCouple_release(_pointer);
			_pointer = 0;
		}

		/// <summary>
		/// A native 0 means no pack and gives null; any other handle gives a new Pack.
		/// </summary>
		public Pack Pack {
			get {
				int found = PackageReimbursementCouple_getPack(_pointer);
				return found == 0 ? null : new Pack(found);
			}
		}

		public PackagePriceScheduleItemList PriceScheduleItemList {
			// Both schedule lists are wrapped without a 0 check, so a list object is returned even
			// when native code hands back 0.
			get { return new PackagePriceScheduleItemList(PackageReimbursementCouple_getPriceScheduleItemList(_pointer)); }
		}

		public PackageReimbursementScheduleItemList ReimbursementScheduleItemList {
			get { return new PackageReimbursementScheduleItemList(PackageReimbursementCouple_getReimbursementScheduleItemList(_pointer)); }
		}

	}
}
