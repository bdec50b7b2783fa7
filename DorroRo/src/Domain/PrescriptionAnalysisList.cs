/*
 * Exposes a native list of prescription analysis results; the base list gets this type's item,
 * count and release entry points, and GetInstance wraps each item handle in a
 * PrescriptionAnalysis.
 */
using System.Runtime.InteropServices;
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>liste de résultat d'analyse de prescription</para>
	/// </summary>
	public class PrescriptionAnalysisList : AbstractDalverexList<PrescriptionAnalysis>
	{
		
		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysisList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysisList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal extern static void PrescriptionAnalysisList_release(int list);

		internal PrescriptionAnalysisList(int pointer):base(pointer, PrescriptionAnalysisList_getItem, PrescriptionAnalysisList_getCount, PrescriptionAnalysisList_release)
		{

		}

		internal override PrescriptionAnalysis GetInstance(int value) {
			return new PrescriptionAnalysis(value);
		}

		/// <summary>
		/// Hides the inherited Dispose; after freeing the native list the handle is zeroed.
		/// </summary>
		new public void Dispose() {
			PrescriptionAnalysisList_release(_pointer);
			_pointer = 0;
		}

	}
}
