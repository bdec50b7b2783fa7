/*
 * Wraps a native handle that joins a common name group id, a contra-indication, an Epp value and a
 * type, each read from dorroro.dll when its property is accessed. Dispose and the finalizer both
 * release the handle, and Dispose also sets it to 0.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class ContraIndicationTypeEppTuple : DalverexBean
	{
		#region DLLImports
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTuple_getCommonNameGroupId(int instance);

		/// <returns>a ContraIndication pointer or 0</returns>
		[DllImport("dorroro.dll")]
		internal static extern int ContraIndicationTypeEppTuple_getContraIndication(int instance);

		[DllImport("dorroro.dll")]
		internal static extern Epp ContraIndicationTypeEppTuple_getEpp(int instance);

		[DllImport("dorroro.dll")]
		internal static extern ContraIndicationType ContraIndicationTypeEppTuple_getType(int instance);

		/// <summary>
		/// release the ContraIndicationTypeEppTuple pointer. To be called after copy by marshaling
		/// </summary>
		/// <param name="list">the pointer</param>
		[DllImport("dorroro.dll")]
		internal static extern void ContraIndicationTypeEppTuple_release(int list);

		#endregion
		#region internal
		internal ContraIndicationTypeEppTuple(int pointer)
			: base(pointer)
		{
		}
		#endregion
		#region destructors
		~ContraIndicationTypeEppTuple()
		{
			ContraIndicationTypeEppTuple_release(_pointer);
		}
		#endregion
		#region public

		public void Dispose()
		{
			ContraIndicationTypeEppTuple_release(_pointer);
			_pointer = 0;
		}
		#endregion
		#region CommonNameGroupId
		public int CommonNameGroupId
		{
			get
			{
				// The id is returned as the raw native int, with no mapping or zero check.
				return ContraIndicationTypeEppTuple_getCommonNameGroupId(_pointer);
			}
		}
		#endregion
		#region ContraIndication
		public ContraIndication ContraIndication
		{
			get
			{
				// A zero pointer means no contra-indication and is reported as null; any other
				// value gets a new wrapper.
				int value = ContraIndicationTypeEppTuple_getContraIndication(_pointer);
				if (value != 0) return new ContraIndication(value);
				else return null;
			}
		}
		#endregion
		#region Epp
		public Epp Epp
		{
			get
			{
				// Epp arrives by value from native code, with no zero check or wrapping.
				return ContraIndicationTypeEppTuple_getEpp(_pointer);
			}
		}
		#endregion
		#region Type
		public ContraIndicationType Type
		{
			get
			{
				// As with Epp, the type is returned exactly as native code gives it.
				return ContraIndicationTypeEppTuple_getType(_pointer);
			}
		}
		#endregion
	}
}
