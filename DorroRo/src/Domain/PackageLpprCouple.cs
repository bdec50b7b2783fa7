/*
 * Wraps a native record that links a pack to an Lppr entry and carries a count. Every property
 * calls dorroro.dll with the stored handle, and linked records come back as new wrappers.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PackageLpprCouple : DalverexBean {
		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprCouple_getId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprCouple_getLppr(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprCouple_getNbLppr(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackageLpprCouple_getPack(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void PackageLpprCouple_release(int list);
		internal PackageLpprCouple(int pointer) : base (pointer) {}

		~PackageLpprCouple() {
			PackageLpprCouple_release(_pointer);
		}

		public void Dispose() {
			PackageLpprCouple_release(_pointer);
			_pointer = 0;
		}

		public int Id {
			get { return PackageLpprCouple_getId(_pointer); }
		}

		public Lppr Lppr {
			get {
				// A native 0 means no linked Lppr, and the property returns null. Any other value
				// gets a new Lppr wrapper on every read.
				int found = PackageLpprCouple_getLppr(_pointer);
				return found == 0 ? null : new Lppr(found);
			}
		}

		public int NbLppr {
			get { return PackageLpprCouple_getNbLppr(_pointer); }
		}

		public Pack Pack {
			get {
				// Same rule as Lppr: 0 gives null, and any other handle gives a new Pack wrapper
				// each time.
				int found = PackageLpprCouple_getPack(_pointer);
				return found == 0 ? null : new Pack(found);
			}
		}

	}
}
