/*
 * Wraps one native price-schedule entry for a package: a start and end date, prices, VAT data and
 * an optional Reference. Each property calls dorroro.dll with the stored handle on every read.
 * Dates come back as Unix-epoch seconds, with 0 meaning no date. The entry is released by Dispose,
 * which zeroes the handle, and by the finalizer.
 */
using System.Runtime.InteropServices;
using System;

namespace DorroRo.Domain {
	public class PackagePriceScheduleItem : DalverexBean {
		/// <summary>
		/// Seconds since 1970-01-01 UTC; the EndDate and StartDate properties read 0 as no date.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern long PackagePriceScheduleItem_getEndDate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float PackagePriceScheduleItem_getManufacturerPrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float PackagePriceScheduleItem_getPublicPrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int PackagePriceScheduleItem_getReference(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float PackagePriceScheduleItem_getRefundBase(int instance);

		[DllImport("dorroro.dll")]
		internal static extern long PackagePriceScheduleItem_getStartDate(int instance);

		/// <summary>
		/// The enum value is taken from the native integer as it is; VatRateValue below is read
		/// separately as a float.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern VatRate PackagePriceScheduleItem_getVatRate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float PackagePriceScheduleItem_getVatRateValue(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void PackagePriceScheduleItem_release(int list);
		internal PackagePriceScheduleItem(int pointer) : base (pointer) {}

		~PackagePriceScheduleItem() {
			PackagePriceScheduleItem_release(_pointer);
		}

		/// <summary>
		/// Releases the native entry and sets the handle to 0.
		/// </summary>
		public void Dispose() {
			PackagePriceScheduleItem_release(_pointer);
			_pointer = 0;
		}

		public DateTime EndDate {
			get {
				long seconds = PackagePriceScheduleItem_getEndDate(_pointer);
				// A native 0 gives default(DateTime); anything else is added to the UTC epoch, so
				// 3600 gives 01:00 UTC on the epoch day.
				return seconds == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(seconds);
			}
		}

		public float ManufacturerPrice {
			get { return PackagePriceScheduleItem_getManufacturerPrice(_pointer); }
		}

		public float PublicPrice {
			get { return PackagePriceScheduleItem_getPublicPrice(_pointer); }
		}

		public Reference Reference {
			get {
				// A native 0 means no reference and gives null; otherwise a new Reference wrapper
				// is built on each read.
				int found = PackagePriceScheduleItem_getReference(_pointer);
				return found == 0 ? null : new Reference(found);
			}
		}

		public float RefundBase {
			get { return PackagePriceScheduleItem_getRefundBase(_pointer); }
		}

		public DateTime StartDate {
			get {
				// Uses the same conversion as EndDate, so a missing start date also reads as new
				// DateTime().
				long seconds = PackagePriceScheduleItem_getStartDate(_pointer);
				return seconds == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(seconds);
			}
		}

		public VatRate VatRate {
			get { return PackagePriceScheduleItem_getVatRate(_pointer); }
		}

		public float VatRateValue {
			get { return PackagePriceScheduleItem_getVatRateValue(_pointer); }
		}

	}
}
