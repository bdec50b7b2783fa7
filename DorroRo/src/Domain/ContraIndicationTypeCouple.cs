/*
 * Wraps a native handle that pairs a contra-indication with a type, fetching each from dorroro.dll
 * on every property read. Dispose releases the handle and zeroes it, and the finalizer releases
 * whatever value _pointer holds at that time.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeCouple : DalverexBean
	{
		#region DLLImports
		/// <returns>a ContraIndication pointer or 0</returns>
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCouple_getContraIndication(int instance);

		[DllImport("dorroro.dll")]
		internal static extern ContraIndicationType ContraIndicationTypeCouple_getType(int instance);

		/// <summary>
		/// release the ContraIndicationTypeCouple pointer. To be called after copy by marshaling
		/// </summary>
		/// <param name="list">the pointer</param>
		[DllImport("dorroro.dll")]
		internal static extern void ContraIndicationTypeCouple_release(int list);

		#endregion
		#region internal
		internal ContraIndicationTypeCouple(int pointer)
			: base(pointer)
		{
		}
		#endregion
		#region destructors
		~ContraIndicationTypeCouple()
		{
			ContraIndicationTypeCouple_release(_pointer);
		}
		#endregion
		#region public

		public void Dispose()
		{
			ContraIndicationTypeCouple_release(_pointer);
			_pointer = 0;
		}
		#endregion
		#region ContraIndication
		public ContraIndication ContraIndication
		{
			get
			{
				// Zero means no contra-indication and gives null; otherwise a new ContraIndication
				// wraps the returned pointer.
				int value = ContraIndicationTypeCouple_getContraIndication(_pointer);
				if (value != 0) return new ContraIndication(value);
				else return null;
			}
		}
		#endregion
		#region Type
		public ContraIndicationType Type
		{
			get
			{
				// The type comes back by value straight from native code, with no zero check,
				// unlike the pointer-returning getter above.
				return ContraIndicationTypeCouple_getType(_pointer);
			}
		}
		#endregion
	}
}
