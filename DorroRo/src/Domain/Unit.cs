using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	/// <summary>
	/// Wraps a native unit handle; the native object is released either by Dispose or by the
	/// finalizer.
	/// </summary>
	public class Unit : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int Unit_getPosologyUnits(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Unit_release(int list);

		internal Unit(int pointer) : base(pointer)
		{
		}

		/// <summary>
		/// Runs even after Dispose, and then releases with a handle of 0.
		/// </summary>
		~Unit()
		{
			Unit_release(_pointer);
		}

		public void Dispose()
		{
			Unit_release(_pointer);
			// Cleared so that later property reads pass 0 instead of a handle that has already
			// been freed.
			_pointer = 0;
		}

		/// <summary>
		/// Available posology units for a medicament. May be fractional. Example : dose, Î¼g, IU
		/// </summary>
		public PosologyUnitList PosologyUnits
		{
			get
			{ 
				// A new list wrapper is built on every read, each owning its own handle, with no
				// null check on a 0 handle.
				return new PosologyUnitList(Unit_getPosologyUnits(_pointer));
			}
		}

	}

}
