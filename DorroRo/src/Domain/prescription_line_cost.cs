/*
 * Wraps a native prescription-line cost record and a list of such records. The record has the same
 * dose, drug, duration, frequency and unit fields as the analysis record, plus a price range.
 * Getters call dorroro.dll with the integer handle on every read and never cache. The list type
 * gives AbstractDalverexList its native item, count and release functions, and GetInstance wraps
 * each raw handle as a PrescriptionLineCost.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain {

	public class PrescriptionLineCost : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern double PrescriptionLineCost_getDose(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCost_getDrug(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCost_getDur(int instance);
		[DllImport("dorroro.dll")]
		internal static extern DurationType PrescriptionLineCost_getDurUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern PosologyFrequencyType PrescriptionLineCost_getPosologyFrequency(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCost_getPriceRange(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr PrescriptionLineCost_getUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void PrescriptionLineCost_release(int list);

		internal PrescriptionLineCost(int pointer) : base(pointer) {}
		~PrescriptionLineCost() {
			PrescriptionLineCost_release(_pointer);
		}
		/// <summary>
		/// Releases the native object now and zeroes the handle, so later getters pass 0 to the
		/// native calls.
		/// </summary>
		public void Dispose() {
			PrescriptionLineCost_release(_pointer);
			_pointer = 0;
		}

		public double Dose {
			get {
				return PrescriptionLineCost_getDose(_pointer);
			}
		}
		public SummarizedDrug Drug {
			get {
				// 0 stands for no drug and gives null; any other handle gets a fresh
				// SummarizedDrug wrapper on every read.
				int p = PrescriptionLineCost_getDrug(_pointer);
				if (p != 0) return new SummarizedDrug(p);
				return null;
			}
		}
		public int Dur {
			get {
				return PrescriptionLineCost_getDur(_pointer);
			}
		}
		public DurationType DurUnit {
			get {
				return PrescriptionLineCost_getDurUnit(_pointer);
			}
		}
		public PosologyFrequencyType PosologyFrequency {
			get {
				return PrescriptionLineCost_getPosologyFrequency(_pointer);
			}
		}
		public PriceRange PriceRange {
			get {
				// A zero handle means no price range, so null is returned. Otherwise a fresh
				// PriceRange wrapper takes the handle and releases it when disposed or finalized.
				int p = PrescriptionLineCost_getPriceRange(_pointer);
				if (p != 0) return new PriceRange(p);
				return null;
			}
		}
		public string Unit {
			get {
				// The unit text is copied from native ANSI memory on each read; a zero pointer
				// yields null.
				return Marshal.PtrToStringAnsi(PrescriptionLineCost_getUnit(_pointer));
			}
		}

	}

	public class PrescriptionLineCostList : AbstractDalverexList<PrescriptionLineCost> {

		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCostList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int PrescriptionLineCostList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void PrescriptionLineCostList_release(int list);

		internal PrescriptionLineCostList(int pointer) : base(pointer, PrescriptionLineCostList_getItem, PrescriptionLineCostList_getCount, PrescriptionLineCostList_release) {}

		/// <summary>
		/// Turns a raw item handle from the native list into a PrescriptionLineCost wrapper.
		/// </summary>
		internal override PrescriptionLineCost GetInstance(int value) {
			return new PrescriptionLineCost(value);
		}

		public void Dispose() {
			PrescriptionLineCostList_release(_pointer);
			_pointer = 0;
		}

	}
}
