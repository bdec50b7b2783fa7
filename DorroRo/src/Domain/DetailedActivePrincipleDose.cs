/*
 * Wraps a native dose handle and reads its frequency, unit and numeric value from dorroro.dll on
 * each property access. The frequency arrives as a pointer and is either wrapped or turned into
 * null, while unit and value come back by value. Dispose and the finalizer both release the
 * handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class DetailedActivePrincipleDose : DalverexBean
	{
		#region DLLImports
		[DllImport("dorroro.dll")]
		internal static extern int DetailedActivePrincipleDose_getFrequencyType(int instance);

		[DllImport("dorroro.dll")]
		internal static extern DoseUnit DetailedActivePrincipleDose_getUnit(int instance);

		[DllImport("dorroro.dll")]
		internal static extern double DetailedActivePrincipleDose_getValue(int instance);

		/// <summary>
		/// release the DetailedActivePrincipleDose pointer. To be called after copy by marshaling
		/// </summary>
		/// <param name="list">the pointer</param>
		[DllImport("dorroro.dll")]
		internal static extern void DetailedActivePrincipleDose_release(int list);

		#endregion
		#region internal
		internal DetailedActivePrincipleDose(int pointer)
			: base(pointer)
		{
		}
		#endregion
		#region destructors
		~DetailedActivePrincipleDose()
		{
			DetailedActivePrincipleDose_release(_pointer);
		}
		#endregion
		#region public

		public void Dispose()
		{
			DetailedActivePrincipleDose_release(_pointer);
			_pointer = 0;
		}
		#endregion
		#region FrequencyType
		public PosologyFrequency FrequencyType
		{
			get
			{
				// The native getter returns a PosologyFrequency pointer as an int: zero gives
				// null, and anything else gives a new wrapper.
				int value = DetailedActivePrincipleDose_getFrequencyType(_pointer);
				if (value != 0) return new PosologyFrequency(value);
				else return null;
			}
		}
		#endregion
		#region Unit
		public DoseUnit Unit
		{
			get
			{
				return DetailedActivePrincipleDose_getUnit(_pointer);
			}
		}
		#endregion
		#region Value
		public double Value
		{
			get
			{
				// The double is returned as native code gives it, with no unit conversion, so it
				// is read together with Unit.
				return DetailedActivePrincipleDose_getValue(_pointer);
			}
		}
		#endregion
	}
}
