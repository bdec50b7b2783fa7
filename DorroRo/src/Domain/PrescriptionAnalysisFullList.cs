/*
 * Exposes a native list of full prescription analyses, each with its alert list; the base list
 * gets this type's item, count and release entry points, and GetInstance wraps each item handle in
 * a PrescriptionAnalysisFull.
 */
using System.Runtime.InteropServices;
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>liste de résultat d'analyse de prescriptions et liste des alerte liée aux résultats d'analyse</para>
	/// </summary>
	public class PrescriptionAnalysisFullList : AbstractDalverexList<PrescriptionAnalysisFull>
	{
		
		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysisFullList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysisFullList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal extern static void PrescriptionAnalysisFullList_release(int list);

		internal PrescriptionAnalysisFullList(int pointer):base(pointer, PrescriptionAnalysisFullList_getItem, PrescriptionAnalysisFullList_getCount, PrescriptionAnalysisFullList_release)
		{

		}

		internal override PrescriptionAnalysisFull GetInstance(int value) {
			return new PrescriptionAnalysisFull(value);
		}

		/// <summary>
		/// Hides the inherited Dispose; after freeing the native list the handle is zeroed so later
		/// calls receive 0.
		/// </summary>
		new public void Dispose() {
			PrescriptionAnalysisFullList_release(_pointer);
			_pointer = 0;
		}

	}
}
