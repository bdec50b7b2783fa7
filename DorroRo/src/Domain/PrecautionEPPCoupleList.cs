/*
 * Exposes a native list of links between precautions and sub-populations; the base list gets this
 * type's item, count and release entry points, and GetInstance wraps each item handle in a
 * PrecautionEPPCouple.
 */
using System.Runtime.InteropServices;
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>liste de lien entre les EPP et les précautions</para>
	/// </summary>
	public class PrecautionEPPCoupleList : AbstractDalverexList<PrecautionEPPCouple>
	{
		
		[DllImport("dorroro.dll")]
		internal extern static int PrecautionEPPCoupleList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal extern static int PrecautionEPPCoupleList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal extern static void PrecautionEPPCoupleList_release(int list);

		internal PrecautionEPPCoupleList(int pointer):base(pointer, PrecautionEPPCoupleList_getItem, PrecautionEPPCoupleList_getCount, PrecautionEPPCoupleList_release)
		{

		}

		internal override PrecautionEPPCouple GetInstance(int value) {
			return new PrecautionEPPCouple(value);
		}

		/// <summary>
		/// Frees the native list, then zeroes the handle so later native calls receive 0 instead of
		/// the freed value.
		/// </summary>
		public void Dispose() {
			PrecautionEPPCoupleList_release(_pointer);
			_pointer = 0;
		}

	}
}
