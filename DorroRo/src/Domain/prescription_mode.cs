/*
 * Exposes a native prescription-mode record and a list of such records. The record holds a
 * duration with its unit, lists of specialists and specialist centers, and seven yes/no flags, all
 * read from dorroro.dll. Every getter queries the native side through the integer handle on each
 * access. The flags arrive as a char and become bool, with any nonzero value counted as true. The
 * list type supplies its native item, count and release functions to AbstractDalverexList and
 * wraps items in GetInstance.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class PrescriptionMode : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionMode_getDuration(int instance);
		/// <summary>
		/// The duration unit is typed as UnitType here, while the prescription-line records use
		/// DurationType for their duration unit.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern UnitType PrescriptionMode_getDurationUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionMode_getSpecialistCenterList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionMode_getSpecialistList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isDeliveryRestrictedToHospital(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isInitiallyPrescribedByHospital(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isInitiallyPrescribedBySpecialist(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isPrescribedByHospital(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isPrescribedBySpecialist(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isRenewalBySpecialist(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char PrescriptionMode_isSpecificMonitoring(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void PrescriptionMode_release(int list);

		internal PrescriptionMode(int pointer) : base(pointer) {}
		~PrescriptionMode() {
			PrescriptionMode_release(_pointer);
		}
		/// <summary>
		/// Frees the native object immediately and sets the handle to 0, so later getters send 0 to
		/// the native library.
		/// </summary>
		public void Dispose() {
			PrescriptionMode_release(_pointer);
			_pointer = 0;
		}

		public int Duration {
			get {
				return PrescriptionMode_getDuration(_pointer);
			}
		}
		public UnitType DurationUnit {
			get {
				return PrescriptionMode_getDurationUnit(_pointer);
			}
		}
		public SpecialistCenterList SpecialistCenterList {
			get {
				// A new list wrapper is built around the returned handle on every read, so callers
				// should not expect the same object twice.
				return new SpecialistCenterList(PrescriptionMode_getSpecialistCenterList(_pointer));
			}
		}
		public SpecialistList SpecialistList {
			get {
				return new SpecialistList(PrescriptionMode_getSpecialistList(_pointer));
			}
		}
		public bool DeliveryRestrictedToHospital {
			get {
				// The native call returns a char used as a flag: '\0' gives false and any other
				// value, for example '\x01', gives true.
				return PrescriptionMode_isDeliveryRestrictedToHospital(_pointer) > '\0';
			}
		}
		public bool InitiallyPrescribedByHospital {
			get {
				return PrescriptionMode_isInitiallyPrescribedByHospital(_pointer) > '\0';
			}
		}
		public bool InitiallyPrescribedBySpecialist {
			get {
				return PrescriptionMode_isInitiallyPrescribedBySpecialist(_pointer) > '\0';
			}
		}
		public bool PrescribedByHospital {
			get {
				return PrescriptionMode_isPrescribedByHospital(_pointer) > '\0';
			}
		}
		public bool PrescribedBySpecialist {
			get {
				return PrescriptionMode_isPrescribedBySpecialist(_pointer) > '\0';
			}
		}
		public bool RenewalBySpecialist {
			get {
				return PrescriptionMode_isRenewalBySpecialist(_pointer) > '\0';
			}
		}
		public bool SpecificMonitoring {
			get {
				return PrescriptionMode_isSpecificMonitoring(_pointer) > '\0';
			}
		}

	}

	public class PrescriptionModeList : AbstractDalverexList<PrescriptionMode> {

		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionModeList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionModeList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void PrescriptionModeList_release(int list);

		/// <summary>
		/// Passes this list's handle and its three native functions, for item, count and release,
		/// to the base list.
		/// </summary>
		internal PrescriptionModeList(int pointer) : base(pointer, PrescriptionModeList_getItem, PrescriptionModeList_getCount, PrescriptionModeList_release) {}

		internal override PrescriptionMode GetInstance(int value) {
			return new PrescriptionMode(value);
		}

		public void Dispose() {
			PrescriptionModeList_release(_pointer);
			_pointer = 0;
		}

	}
}
