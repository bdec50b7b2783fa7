/*
 * Wraps a native prescription-line analysis record and a list of such records, reading every field
 * from dorroro.dll through the integer handle held in _pointer. Each getter calls the native
 * library on every access and caches nothing. Getters that return objects build a new wrapper
 * around the returned handle each time. The list type passes its native item, count and release
 * functions to AbstractDalverexList, and GetInstance turns a raw item handle into a
 * PrescriptionLineAnalysis.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain {

	public class PrescriptionLineAnalysis : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineAnalysis_getAlertList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern double PrescriptionLineAnalysis_getDose(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineAnalysis_getDrug(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineAnalysis_getDur(int instance);
		[DllImport("dorroro.dll")]
		internal static extern DurationType PrescriptionLineAnalysis_getDurUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern PosologyFrequencyType PrescriptionLineAnalysis_getPosologyFrequency(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr PrescriptionLineAnalysis_getUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void PrescriptionLineAnalysis_release(int list);

		internal PrescriptionLineAnalysis(int pointer) : base(pointer) {}
		/// <summary>
		/// The finalizer hands the handle back to the native library when the wrapper is collected.
		/// </summary>
		~PrescriptionLineAnalysis() {
			PrescriptionLineAnalysis_release(_pointer);
		}
		/// <summary>
		/// Releases the native object at once and sets the handle to 0, so any getter called
		/// afterwards passes 0 to the native library.
		/// </summary>
		public void Dispose() {
			PrescriptionLineAnalysis_release(_pointer);
			_pointer = 0;
		}

		public AlertList AlertList {
			get {
				// A new AlertList wrapper is created around the returned handle on each read, so
				// two reads give two separate objects.
				return new AlertList(PrescriptionLineAnalysis_getAlertList(_pointer));
			}
		}
		public double Dose {
			get {
				return PrescriptionLineAnalysis_getDose(_pointer);
			}
		}
		public SummarizedDrug Drug {
			get {
				// A handle of 0 means no drug is attached, so the property yields null rather than
				// a wrapper around 0.
				int p = PrescriptionLineAnalysis_getDrug(_pointer);
				if (p != 0) return new SummarizedDrug(p);
				return null;
			}
		}
		public int Dur {
			get {
				return PrescriptionLineAnalysis_getDur(_pointer);
			}
		}
		public DurationType DurUnit {
			get {
				return PrescriptionLineAnalysis_getDurUnit(_pointer);
			}
		}
		public PosologyFrequencyType PosologyFrequency {
			get {
				return PrescriptionLineAnalysis_getPosologyFrequency(_pointer);
			}
		}
		public string Unit {
			get {
				// Copies the native ANSI text into a new managed string on each read; a zero
				// pointer gives null.
				return Marshal.PtrToStringAnsi(PrescriptionLineAnalysis_getUnit(_pointer));
			}
		}

	}

	public class PrescriptionLineAnalysisList : AbstractDalverexList<PrescriptionLineAnalysis> {

		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineAnalysisList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineAnalysisList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void PrescriptionLineAnalysisList_release(int list);

		/// <summary>
		/// Hands the three native list functions for item lookup, count and release to the base
		/// list, together with this list's handle.
		/// </summary>
		internal PrescriptionLineAnalysisList(int pointer) : base(pointer, PrescriptionLineAnalysisList_getItem, PrescriptionLineAnalysisList_getCount, PrescriptionLineAnalysisList_release) {}

		internal override PrescriptionLineAnalysis GetInstance(int value) {
			return new PrescriptionLineAnalysis(value);
		}

		public void Dispose() {
			PrescriptionLineAnalysisList_release(_pointer);
			_pointer = 0;
		}

	}
}
