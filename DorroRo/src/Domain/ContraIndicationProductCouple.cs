/*
 * Wraps a native record that links a contra-indication to a product, together with a type value.
 * Each property calls dorroro.dll with the stored handle. The contra-indication and product
 * getters return null when the native side gives zero, and otherwise a new wrapper around the
 * returned handle. The type is the native enum value unchanged. Dispose or the finalizer releases
 * the native record.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ContraIndicationProductCouple : DalverexBean
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationProductCouple"/> class.
		/// This constructor must not be call by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationProductCouple(Int32 pointer) :
			base(pointer)
		{ }

		~ContraIndicationProductCouple()
		{
			ContraIndicationProductCouple_release(_pointer);
		}

		public void Dispose()
		{
			ContraIndicationProductCouple_release(_pointer);
			_pointer = 0;
		}

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCouple_getContraIndication")]
		internal static extern int ContraIndicationProductCouple_getContraIndication(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCouple_getProduct")]
		internal static extern int ContraIndicationProductCouple_getProduct(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCouple_getType")]
		internal static extern ContraIndicationType ContraIndicationProductCouple_getType(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationProductCouple_release")]
		internal static extern void ContraIndicationProductCouple_release(int list);

		public ContraIndication ContraIndication
		{
			get
			{
				int value;
				// Each non-zero handle is wrapped in a new ContraIndication, whose own finalizer
				// releases that handle when it is collected.
				if ((value = ContraIndicationProductCouple_getContraIndication(_pointer)) != 0)
				{
					return new ContraIndication(value);
				}
				return null;
			}
		}

		public Product Product
		{
			get
			{
				int value;
				if ((value = ContraIndicationProductCouple_getProduct(_pointer)) != 0)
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
				// No zero check applies here; the enum value is returned exactly as the native
				// call gives it.
				return ContraIndicationProductCouple_getType(_pointer);
			}
		}
	}
}
