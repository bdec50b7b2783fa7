/*
 * Wraps a native record that links a contra-indication to a Cim10 entry and a product, along with
 * a type value. Each property calls dorroro.dll with the stored handle. The linked-object getters
 * wrap the returned handle in a new managed object, or give null when the native side returns
 * zero, while the type comes back as the enum value directly. Dispose or the finalizer releases
 * the native record.
 */
namespace DorroRo.Domain
{
	using System;
	using System.Runtime.InteropServices;

	public class ContraIndicationCim10Couple : DalverexBean
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="DorroRo.Domain.ContraIndicationCim10Couple"/> class.
		/// This constructor must not be call by the developer.
		/// </summary>
		/// <param name="pointer">A pointer.</param>
		internal ContraIndicationCim10Couple(Int32 pointer) :
			base(pointer)
		{ }

		~ContraIndicationCim10Couple()
		{
			ContraIndicationCim10Couple_release(_pointer);
		}

		public void Dispose()
		{
			ContraIndicationCim10Couple_release(_pointer);
			_pointer = 0;
		}

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10Couple_getCim10")]
		internal static extern int ContraIndicationCim10Couple_getCim10(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10Couple_getContraIndication")]
		internal static extern int ContraIndicationCim10Couple_getContraIndication(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10Couple_getProduct")]
		internal static extern int ContraIndicationCim10Couple_getProduct(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10Couple_getType")]
		internal static extern ContraIndicationType ContraIndicationCim10Couple_getType(int instance);

		[DllImport("dorroro.dll", EntryPoint = "ContraIndicationCim10Couple_release")]
		internal static extern void ContraIndicationCim10Couple_release(int list);

		public Cim10 Cim10
		{
			get
			{
				int value;
				// A zero from the native call means there is no linked entry, so the getter
				// returns null. Any other value is a handle wrapped in a fresh Cim10 on every
				// read, so two reads give two different objects.
				if ((value = ContraIndicationCim10Couple_getCim10(_pointer)) != 0)
				{
					return new Cim10(value);
				}
				return null;
			}
		}

		public ContraIndication ContraIndication
		{
			get
			{
				int value;
				if ((value = ContraIndicationCim10Couple_getContraIndication(_pointer)) != 0)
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
				if ((value = ContraIndicationCim10Couple_getProduct(_pointer)) != 0)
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
				return ContraIndicationCim10Couple_getType(_pointer);
			}
		}
	}
}
