/*
 * Wraps a native record that pairs a pack with a list of Lppr compositions, reading both through
 * dorroro.dll on every access.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackageLpprListCoupleSimplified : DalverexBean {
		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprListCoupleSimplified_getLppCompositionsList(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprListCoupleSimplified_getPack(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void PackageLpprListCoupleSimplified_release(int list);
		internal PackageLpprListCoupleSimplified(int pointer) : base (pointer) {}

		~PackageLpprListCoupleSimplified() {
			PackageLpprListCoupleSimplified_release(_pointer);
		}

		public void Dispose() {
			PackageLpprListCoupleSimplified_release(_pointer);
			_pointer = 0;
		}

		public LpprCompositionsList LppCompositionsList {
			// Unlike Pack, the returned handle is wrapped without a 0 check, so a list object is
			// always returned, and each read builds a new one.
			get { return new LpprCompositionsList(PackageLpprListCoupleSimplified_getLppCompositionsList(_pointer)); }
		}

		public Pack Pack {
			get {
				// A native 0 means no pack and gives null; any other handle gives a new Pack
				// wrapper.
				int found = PackageLpprListCoupleSimplified_getPack(_pointer);
				return found == 0 ? null : new Pack(found);
			}
		}

	}
}
