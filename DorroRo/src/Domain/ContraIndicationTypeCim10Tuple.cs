/*
 * Wraps a native tuple handle kept in _pointer and reads its Cim10 item, contra-indication and
 * type from dorroro.dll on each property access, with nothing cached on the managed side. Dispose
 * and the finalizer both pass the handle to the native release function.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeCim10Tuple : DalverexBean
	{
		#region DLLImports
		/// <returns>a Cim10 pointer or 0</returns>
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10Tuple_getCim10(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeCim10Tuple_getContraIndication(int instance);

		[DllImport("dorroro.dll")]
		internal static extern ContraIndicationType ContraIndicationTypeCim10Tuple_getType(int instance);

		/// <summary>
		/// release the ContraIndicationTypeCim10Tuple pointer. To be called after copy by marshaling
		/// </summary>
		/// <param name="list">the pointer</param>
		[DllImport("dorroro.dll")]
		internal static extern void ContraIndicationTypeCim10Tuple_release(int list);

		#endregion
		#region internal
		/// <summary>
		/// Callers inside the assembly must pass a live handle, since no getter checks it before
		/// calling native code.
		/// </summary>
		internal ContraIndicationTypeCim10Tuple(int pointer)
			: base(pointer)
		{
		}
		#endregion
		#region destructors
		~ContraIndicationTypeCim10Tuple()
		{
			ContraIndicationTypeCim10Tuple_release(_pointer);
		}
		#endregion
		#region public

		public void Dispose()
		{
			ContraIndicationTypeCim10Tuple_release(_pointer);
			// Zeroing after release means later getters pass 0 to native code instead of the freed
			// handle.
			_pointer = 0;
		}
		#endregion
		#region Cim10
		public Cim10 Cim10
		{
			get
			{
				// Zero means no Cim10 item and yields null; any other value is wrapped in a fresh
				// Cim10 on every read.
				int value = ContraIndicationTypeCim10Tuple_getCim10(_pointer);
				if (value != 0) return new Cim10(value);
				else return null;
			}
		}
		#endregion
		#region ContraIndication
		public ContraIndication ContraIndication
		{
			get
			{
				int value = ContraIndicationTypeCim10Tuple_getContraIndication(_pointer);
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
				return ContraIndicationTypeCim10Tuple_getType(_pointer);
			}
		}
		#endregion
	}
}
