using System.Runtime.InteropServices;
 
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>paire de liste de précautions et liste de pathologie</para>
	/// </summary>
	public class PrecautionCim10Pair : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal extern static int PrecautionCim10Pair_getCim10(int instance);

		[DllImport("dorroro.dll")]
		internal extern static int PrecautionCim10Pair_getPrecaution(int instance);

		[DllImport("dorroro.dll")]
		internal extern static void PrecautionCim10Pair_release(int list);


		internal PrecautionCim10Pair(int pointer)
		: base(pointer)
		{

		}

		~PrecautionCim10Pair()
		{
			// The finalizer releases the handle even after Dispose has zeroed it, so the native
			// release receives 0 in that case.
			PrecautionCim10Pair_release(_pointer);
		}


		public void Dispose()
		{
			// After this call the handle is zeroed, so later property reads pass 0 to the native
			// getters.
			PrecautionCim10Pair_release(_pointer);
			_pointer = 0;
		}

		/// <summary>
		/// <para>recupere la liste des pathologie</para>
		/// </summary>
		public Cim10 Cim10
		{
			get {
				// A zero handle from the native call means no list of diseases, and the getter
				// returns null rather than wrapping it.
				int pointer = PrecautionCim10Pair_getCim10(this._pointer);

				if (pointer != 0)
				{
					return new Cim10(pointer);
				}

				return null;
			}

		}
		/// <summary>
		/// <para>recupere la lsite des précautions</para>
		/// </summary>
		public Precaution Precaution
		{
			get {
				// Zero means no precaution; each read wraps a fresh native handle in a new object.
				int pointer = PrecautionCim10Pair_getPrecaution(this._pointer);

				if (pointer != 0)
				{
					return new Precaution(pointer);
				}

				return null;
			}

		}

	}
}
