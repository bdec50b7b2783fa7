/*
 * Wraps a native record that ties a contra-indication to an Epp value and a product, along with a
 * type. Property reads call dorroro.dll with the stored handle. The contra-indication and product
 * getters turn a non-zero handle into a new managed wrapper and return null for zero, while Epp
 * and the type come back directly from the native call. Dispose or the finalizer releases the
 * native record.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ContraIndicationEPPCouple : DalverexBean
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationEPPCouple"/> class.
		/// This constructor must not be call by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationEPPCouple(Int32 pointer) :
			base(pointer)
		{ }

		~ContraIndicationEPPCouple()
		{
			ContraIndicationEPPCouple_release(_pointer);
		}

		public void Dispose()
		{
			ContraIndicationEPPCouple_release(_pointer);
			_pointer = 0;
		}

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCouple_getContraIndication")]
		internal static extern int ContraIndicationEPPCouple_getContraIndication(int instance);

		/// <summary>
		/// This entry point returns the Epp value itself rather than a handle, so the Epp getter
		/// does no zero check or wrapping.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCouple_getEpp")]
		internal static extern Epp ContraIndicationEPPCouple_getEpp(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCouple_getProduct")]
		internal static extern int ContraIndicationEPPCouple_getProduct(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCouple_getType")]
		internal static extern ContraIndicationType ContraIndicationEPPCouple_getType(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationEPPCouple_release")]
		internal static extern void ContraIndicationEPPCouple_release(int list);

		public ContraIndication ContraIndication
		{
			get
			{
				int value;
				// A zero return means there is no linked contra-indication; a non-zero handle gets
				// a new wrapper on each read.
				if ((value = ContraIndicationEPPCouple_getContraIndication(_pointer)) != 0)
				{
					return new ContraIndication(value);
				}
				return null;
			}
		}

		public Epp Epp
		{
			get
			{
				return ContraIndicationEPPCouple_getEpp(_pointer);
			}
		}

		public Product Product
		{
			get
			{
				int value;
				if ((value = ContraIndicationEPPCouple_getProduct(_pointer)) != 0)
				{
					return new Product(value);
				}
				return null;
			}
		}

		public ContraIndicationType Type
		{
			get
			{
				return ContraIndicationEPPCouple_getType(_pointer);
			}
		}
	}
}
