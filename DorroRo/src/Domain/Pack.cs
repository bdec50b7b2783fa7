/*
 * Wraps one native pack record held by dorroro.dll behind read-only properties. Each getter calls
 * a native function with the stored handle on every read, and nothing is cached. Text arrives as a
 * pointer to ANSI characters and is copied with Marshal.PtrToStringAnsi. Flags arrive as a char
 * that counts as true when nonzero. Dates arrive as seconds since the Unix epoch, where 0 stands
 * for no date. The native record is released by Dispose, which then zeroes the handle, and the
 * finalizer also calls the native release with whatever handle is stored at that time.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
	public class Pack : DalverexBean {
		/// <summary>
		/// An enum return type such as ActCode takes the native integer as it is, so the native
		/// codes have to line up with the C# enum members.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern ActCode Pack_getActCode(int instance);

		/// <summary>
		/// Declared as IntPtr, so the marshaler neither copies nor frees the native text; the
		/// matching property copies it.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getActCodeValue(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getCip13(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getCip(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getCis(int instance);

		/// <summary>
		/// The flag comes back as a char rather than a bool; the property turns it into a bool by
		/// comparing it with '\0'.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern char Pack_getCommunityAgrement(int instance);

		[DllImport("dorroro.dll")]
		internal static extern DispensationPlace Pack_getDispensationPlace(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getDose(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getDoseUnit(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getEan(int instance);

		[DllImport("dorroro.dll")]
		internal static extern GenericType Pack_getGenericType(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Pack_getId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern ListType Pack_getList(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getListValue(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getManufacturerPrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern MarketStatus Pack_getMarketStatus(int instance);

		[DllImport("dorroro.dll")]
		internal static extern PrescriptionDuration Pack_getMaxPrescriptionDuration(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getName(int instance);

		/// <summary>
		/// Seconds since 1970-01-01 UTC as a 64-bit count; the OffMarketDate property reads 0 as no
		/// date.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern long Pack_getOffMarketDate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern long Pack_getOnMarketDate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getPharmacistPrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getPricePerDose(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Pack_getProductId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getPublicPrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getRefundingBase(int instance);

		[DllImport("dorroro.dll")]
		internal static extern RefundRate Pack_getRefundingRate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getRefundingRateValue(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Pack_getSafetyAlert(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr Pack_getShortName(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Pack_getTfr(int instance);

		[DllImport("dorroro.dll")]
		internal static extern ProductType Pack_getType(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getUcdPrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern VatRate Pack_getVatRate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float Pack_getVatRateValue(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Pack_isNarcoticPrescription(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Pack_isOnFreeAccess(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Pack_isOtc(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Pack_isWithoutPrescr(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Pack_release(int list);
		/// <summary>
		/// Internal, so Pack objects are only created around native handles, such as those handed
		/// out by PackList and the couple classes.
		/// </summary>
		internal Pack(int pointer) : base (pointer) {}

		/// <summary>
		/// Releases the native record when the wrapper is collected, using the handle stored at
		/// that moment.
		/// </summary>
		~Pack() {
			Pack_release(_pointer);
		}

		/// <summary>
		/// Releases the native record right away and sets the handle to 0, so any later getter call
		/// passes 0 to dorroro.dll.
		/// </summary>
		public void Dispose() {
			Pack_release(_pointer);
			_pointer = 0;
		}

		public ActCode ActCode {
			get { return Pack_getActCode(_pointer); }
		}

		/// <summary>
		/// Copies the native text into a new managed string on every read; a null native pointer
		/// yields null.
		/// </summary>
		public string ActCodeValue {
			get { return Marshal.PtrToStringAnsi(Pack_getActCodeValue(_pointer)); }
		}

		public string Cip13 {
			get { return Marshal.PtrToStringAnsi(Pack_getCip13(_pointer)); }
		}

		public string Cip {
			get { return Marshal.PtrToStringAnsi(Pack_getCip(_pointer)); }
		}

		public string Cis {
			get { return Marshal.PtrToStringAnsi(Pack_getCis(_pointer)); }
		}

		/// <summary>
		/// Any nonzero char gives true, so 1 and 'Y' both read as true; only '\0' gives false.
		/// </summary>
		public bool CommunityAgrement {
			get { return Pack_getCommunityAgrement(_pointer) > '\0'; }
		}

		public DispensationPlace DispensationPlace {
			get { return Pack_getDispensationPlace(_pointer); }
		}

		public string Dose {
			get { return Marshal.PtrToStringAnsi(Pack_getDose(_pointer)); }
		}

		public string DoseUnit {
			get { return Marshal.PtrToStringAnsi(Pack_getDoseUnit(_pointer)); }
		}

		public string Ean {
			get { return Marshal.PtrToStringAnsi(Pack_getEan(_pointer)); }
		}

		public GenericType GenericType {
			get { return Pack_getGenericType(_pointer); }
		}

		public int Id {
			get { return Pack_getId(_pointer); }
		}

		public ListType List {
			get { return Pack_getList(_pointer); }
		}

		public string ListValue {
			get { return Marshal.PtrToStringAnsi(Pack_getListValue(_pointer)); }
		}

		/// <summary>
		/// Prices are single-precision floats passed through unchanged, with no rounding or
		/// conversion here.
		/// </summary>
		public float ManufacturerPrice {
			get { return Pack_getManufacturerPrice(_pointer); }
		}

		public MarketStatus MarketStatus {
			get { return Pack_getMarketStatus(_pointer); }
		}

		public PrescriptionDuration MaxPrescriptionDuration {
			get { return Pack_getMaxPrescriptionDuration(_pointer); }
		}

		public string Name {
			get { return Marshal.PtrToStringAnsi(Pack_getName(_pointer)); }
		}

		/// <summary>
		/// A native 0 gives default(DateTime), which has Kind Unspecified, rather than the epoch.
		/// Any other value is added to the epoch in UTC, so 86400 gives midnight UTC one day after
		/// the epoch.
		/// </summary>
		public DateTime OffMarketDate {
			get {
				long seconds = Pack_getOffMarketDate(_pointer);
				return seconds == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(seconds);
			}
		}

		/// <summary>
		/// Uses the same conversion as OffMarketDate, so a missing date shows up as new DateTime()
		/// and not as a UTC value.
		/// </summary>
		public DateTime OnMarketDate {
			get {
				long seconds = Pack_getOnMarketDate(_pointer);
				return seconds == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(seconds);
			}
		}

		public float PharmacistPrice {
			get { return Pack_getPharmacistPrice(_pointer); }
		}

		public float PricePerDose {
			get { return Pack_getPricePerDose(_pointer); }
		}

		public int ProductId {
			get { return Pack_getProductId(_pointer); }
		}

		public float PublicPrice {
			get { return Pack_getPublicPrice(_pointer); }
		}

		public float RefundingBase {
			get { return Pack_getRefundingBase(_pointer); }
		}

		public RefundRate RefundingRate {
			get { return Pack_getRefundingRate(_pointer); }
		}

		/// <summary>
		/// Text form read separately from the RefundingRate enum; neither value is derived from the
		/// other here.
		/// </summary>
		public string RefundingRateValue {
			get { return Marshal.PtrToStringAnsi(Pack_getRefundingRateValue(_pointer)); }
		}

		public bool SafetyAlert {
			get { return Pack_getSafetyAlert(_pointer) > '\0'; }
		}

		public string ShortName {
			get { return Marshal.PtrToStringAnsi(Pack_getShortName(_pointer)); }
		}

		public bool Tfr {
			get { return Pack_getTfr(_pointer) > '\0'; }
		}

		public ProductType Type {
			get { return Pack_getType(_pointer); }
		}

		public float UcdPrice {
			get { return Pack_getUcdPrice(_pointer); }
		}

		public VatRate VatRate {
			get { return Pack_getVatRate(_pointer); }
		}

		/// <summary>
		/// Numeric rate read straight from native code next to the VatRate enum; this class does
		/// not compute one from the other.
		/// </summary>
		public float VatRateValue {
			get { return Pack_getVatRateValue(_pointer); }
		}

		/// <summary>
		/// The same char-to-bool rule applies here and in the flags below: any nonzero char means
		/// true.
		/// </summary>
		public bool NarcoticPrescription {
			get { return Pack_isNarcoticPrescription(_pointer) > '\0'; }
		}

		public bool OnFreeAccess {
			get { return Pack_isOnFreeAccess(_pointer) > '\0'; }
		}

		public bool Otc {
			get { return Pack_isOtc(_pointer) > '\0'; }
		}

		public bool WithoutPrescr {
			get { return Pack_isWithoutPrescr(_pointer) > '\0'; }
		}

	}
}
