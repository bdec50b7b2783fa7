/*
 * Wraps a native product record and a list of products. Identifiers, names, regulatory and market
 * fields, price bounds and flags are all read through dorroro.dll with the integer handle. Several
 * fields come in pairs of a typed value and a separate text form, such as AmmType with
 * AmmTypeLabel, List with ListValue, and RefundingRate with RefundingRateValue. Strings are copied
 * from native ANSI text, flags are chars where any nonzero value means true, and market dates
 * arrive as seconds since the Unix epoch. Nothing is cached, so each property read makes a fresh
 * native call.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain {

	public class Product : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern AmmType Product_getAmmType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getAmmTypeLabel(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getCis(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int Product_getCommonNameGroupId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern DispensationPlace Product_getDispensationPlace(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char Product_getDrugInSport(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getFlavor(int instance);
		[DllImport("dorroro.dll")]
		internal static extern GenericType Product_getGenericType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int Product_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern ListType Product_getList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getListValue(int instance);
		[DllImport("dorroro.dll")]
		internal static extern MarketStatus Product_getMarketStatus(int instance);
		[DllImport("dorroro.dll")]
		internal static extern float Product_getMaxUcdRangePrice(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char Product_getMidwife(int instance);
		[DllImport("dorroro.dll")]
		internal static extern float Product_getMinUcdRangePrice(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getName(int instance);
		[DllImport("dorroro.dll")]
		internal static extern long Product_getOffMarketDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern long Product_getOnMarketDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getPerVolume(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getPerVolumeUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern RefundRate Product_getRefundingRate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Product_getRefundingRateValue(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char Product_getSafetyAlert(int instance);
		[DllImport("dorroro.dll")]
		internal static extern ProductType Product_getType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern Vigilance Product_getVigilance(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char Product_isExceptional(int instance);
		[DllImport("dorroro.dll")]
		internal static extern char Product_isWithoutPrescr(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void Product_release(int list);

		internal Product(int pointer) : base(pointer) {}
		/// <summary>
		/// Returns the native product to the library when the wrapper is garbage-collected.
		/// </summary>
		~Product() {
			Product_release(_pointer);
		}
		/// <summary>
		/// Releases the native product at once and sets the handle to 0, so any later getter passes
		/// 0 to the native calls.
		/// </summary>
		public void Dispose() {
			Product_release(_pointer);
			_pointer = 0;
		}

		public AmmType AmmType {
			get {
				return Product_getAmmType(_pointer);
			}
		}
		public string AmmTypeLabel {
			get {
				// Copies the native ANSI label into a new managed string; a zero pointer from the
				// native side gives null.
				return Marshal.PtrToStringAnsi(Product_getAmmTypeLabel(_pointer));
			}
		}
		public string Cis {
			get {
				return Marshal.PtrToStringAnsi(Product_getCis(_pointer));
			}
		}
		public int CommonNameGroupId {
			get {
				return Product_getCommonNameGroupId(_pointer);
			}
		}
		public DispensationPlace DispensationPlace {
			get {
				return Product_getDispensationPlace(_pointer);
			}
		}
		public bool DrugInSport {
			get {
				// The char result is read as a flag: '\0' is false and every other value is true.
				return Product_getDrugInSport(_pointer) > '\0';
			}
		}
		public string Flavor {
			get {
				return Marshal.PtrToStringAnsi(Product_getFlavor(_pointer));
			}
		}
		public GenericType GenericType {
			get {
				return Product_getGenericType(_pointer);
			}
		}
		public int Id {
			get {
				return Product_getId(_pointer);
			}
		}
		public ListType List {
			get {
				return Product_getList(_pointer);
			}
		}
		public string ListValue {
			get {
				return Marshal.PtrToStringAnsi(Product_getListValue(_pointer));
			}
		}
		public MarketStatus MarketStatus {
			get {
				return Product_getMarketStatus(_pointer);
			}
		}
		/// <summary>
		/// The UCD range price bounds are read as float, the same type PriceRange uses for MinPrice
		/// and MaxPrice.
		/// </summary>
		public float MaxUcdRangePrice {
			get {
				return Product_getMaxUcdRangePrice(_pointer);
			}
		}
		public bool Midwife {
			get {
				return Product_getMidwife(_pointer) > '\0';
			}
		}
		public float MinUcdRangePrice {
			get {
				return Product_getMinUcdRangePrice(_pointer);
			}
		}
		public string Name {
			get {
				return Marshal.PtrToStringAnsi(Product_getName(_pointer));
			}
		}
		public DateTime OffMarketDate {
			get {
				// The native value counts seconds since midnight UTC at the Unix epoch; for
				// example, 86400 gives one day after the epoch, with UTC kind. A value of 0 is
				// treated as no date and yields default(DateTime), which is DateTime.MinValue with
				// unspecified kind, not the epoch itself.
				long value = Product_getOffMarketDate(_pointer);
				if (value != 0) return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
				return default(DateTime);
			}
		}
		public DateTime OnMarketDate {
			get {
				// Same conversion as OffMarketDate: nonzero seconds are added to the UTC epoch,
				// and 0 gives default(DateTime).
				long value = Product_getOnMarketDate(_pointer);
				if (value != 0) return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
				return default(DateTime);
			}
		}
		public string PerVolume {
			get {
				return Marshal.PtrToStringAnsi(Product_getPerVolume(_pointer));
			}
		}
		public string PerVolumeUnit {
			get {
				return Marshal.PtrToStringAnsi(Product_getPerVolumeUnit(_pointer));
			}
		}
		public RefundRate RefundingRate {
			get {
				return Product_getRefundingRate(_pointer);
			}
		}
		public string RefundingRateValue {
			get {
				// The refunding rate as text comes from a separate native call from the typed
				// RefundingRate, and is copied fresh on each read.
				return Marshal.PtrToStringAnsi(Product_getRefundingRateValue(_pointer));
			}
		}
		public bool SafetyAlert {
			get {
				return Product_getSafetyAlert(_pointer) > '\0';
			}
		}
		public ProductType Type {
			get {
				return Product_getType(_pointer);
			}
		}
		public Vigilance Vigilance {
			get {
				return Product_getVigilance(_pointer);
			}
		}
		public bool Exceptional {
			get {
				return Product_isExceptional(_pointer) > '\0';
			}
		}
		public bool WithoutPrescr {
			get {
				return Product_isWithoutPrescr(_pointer) > '\0';
			}
		}

	}

	public class ProductList : AbstractDalverexList<Product> {

		[DllImport("dorroro.dll")]
		internal static extern int ProductList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int ProductList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void ProductList_release(int list);

		internal ProductList(int pointer) : base(pointer, ProductList_getItem, ProductList_getCount, ProductList_release) {}

		/// <summary>
		/// Wraps a raw item handle from the native list as a Product.
		/// </summary>
		internal override Product GetInstance(int value) {
			return new Product(value);
		}

		public void Dispose() {
			ProductList_release(_pointer);
			_pointer = 0;
		}

	}
}
