/*
 * Wraps a native record that links a Cim10 entry, a Precaution and a Product, all reached through
 * the record's int handle. Each property asks dorroro.dll for the linked item's handle on every
 * read and builds a fresh wrapper, or returns null when the library gives 0. The record's own
 * handle is released by Dispose or by the finalizer.
 */
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public class PrecautionCim10Couple : DalverexBean
	{

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10Couple_getCim10")]
		internal static extern int PrecautionCim10Couple_getCim10(int instance);

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10Couple_getPrecaution")]
		internal static extern int PrecautionCim10Couple_getPrecaution(int instance);

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10Couple_getProduct")]
		internal static extern int PrecautionCim10Couple_getProduct(int instance);

		[DllImport("dorroro.dll", EntryPoint="PrecautionCim10Couple_release")]
		internal static extern void PrecautionCim10Couple_release(int list);

		internal PrecautionCim10Couple(int pointer) : base(pointer)
        {
		}

		~PrecautionCim10Couple()
		{
			PrecautionCim10Couple_release(_pointer);
		}

		public void Dispose()
		{
			PrecautionCim10Couple_release(_pointer);
			_pointer = 0;
		}

        public Cim10 Cim10
        {
			get
			{
				// Two reads return two distinct Cim10 objects over whatever handles the library
				// returned, and 0 means there is no linked entry.
				int pointer = PrecautionCim10Couple_getCim10(this._pointer);
				if(pointer != 0)
				{
					return new Cim10(pointer);
				}
				return null;
			}
		}

        public Precaution Precaution
        {
			get
			{
				int pointer = PrecautionCim10Couple_getPrecaution(this._pointer);
				if(pointer != 0)
				{
					return new Precaution(pointer);
				}
				return null;
			}
		}

        public Product Product
        {
			get
			{
				int pointer = PrecautionCim10Couple_getProduct(this._pointer);
				if(pointer != 0)
				{
					return new Product(pointer);
				}
				return null;
			}
		}

	}
}
