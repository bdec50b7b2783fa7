/*
 * Exposes a native list of precaution and pathology pairs; the constructor hands the library's
 * item, count and release entry points to the shared list base, and GetInstance wraps each native
 * item handle in a PrecautionCim10Pair.
 */
using System.Runtime.InteropServices;
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>liste de précautions et listes de pathologie</para>
	/// </summary>
	public class PrecautionCim10PairList : AbstractDalverexList<PrecautionCim10Pair>
	{
		
		[DllImport("dorroro.dll")]
		internal extern static int PrecautionCim10PairList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal extern static int PrecautionCim10PairList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal extern static void PrecautionCim10PairList_release(int list);

		internal PrecautionCim10PairList(int pointer):base(pointer, PrecautionCim10PairList_getItem, PrecautionCim10PairList_getCount, PrecautionCim10PairList_release)
		{

		}

		internal override PrecautionCim10Pair GetInstance(int value) {
			return new PrecautionCim10Pair(value);
		}

		/// <summary>
		/// Frees the native list, then zeroes the handle so later native calls receive 0 instead of
		/// the freed value.
		/// </summary>
		public void Dispose() {
			PrecautionCim10PairList_release(_pointer);
			_pointer = 0;
		}

	}
}
