/*
 * Exposes a native list of prescription cost analyses; the constructor gives the base list this
 * type's item, count and release entry points, and GetInstance wraps each item handle in a
 * PrescriptionCostAnalysis.
 */
using System.Runtime.InteropServices;
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>liste de résultat d'analyse des co&ucirc;ts de prescription</para>
	/// </summary>
	public class PrescriptionCostAnalysisList : AbstractDalverexList<PrescriptionCostAnalysis>
	{
		
		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionCostAnalysisList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionCostAnalysisList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal extern static void PrescriptionCostAnalysisList_release(int list);

		internal PrescriptionCostAnalysisList(int pointer):base(pointer, PrescriptionCostAnalysisList_getItem, PrescriptionCostAnalysisList_getCount, PrescriptionCostAnalysisList_release)
		{

		}

		internal override PrescriptionCostAnalysis GetInstance(int value)
		{
			return new PrescriptionCostAnalysis(value);
		}

		/// <summary>
		/// Hides the inherited Dispose; after freeing the native list the handle is zeroed so later
		/// calls receive 0 instead of the freed value.
		/// </summary>
		new public void Dispose()
		{
			PrescriptionCostAnalysisList_release(_pointer);
			_pointer = 0;
		}

	}
}
