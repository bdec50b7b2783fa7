using System.Runtime.InteropServices;
using DorroRo;

namespace DorroRo.Domain
{
	/// <summary>
	/// <para>résultat d'une analyse de prescription</para>
	/// </summary>
	public class PrescriptionAnalysis : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysis_getPrescriptionLineAnalysisList(int instance);

		[DllImport("dorroro.dll")]
		internal extern static void PrescriptionAnalysis_release(int list);


		internal PrescriptionAnalysis(int pointer)
		: base(pointer)
		{

		}

		/// <summary>
		/// Also runs after Dispose, passing the zeroed handle to release.
		/// </summary>
		~PrescriptionAnalysis()
		{
			PrescriptionAnalysis_release(_pointer);
		}

		/// <summary>
		/// Hides the base Dispose; only calls typed as this class reach it.
		/// </summary>
		new public void Dispose()
		{
			PrescriptionAnalysis_release(_pointer);
			_pointer = 0;
		}

		/// <summary>
		/// <para>recupere la liste des résultats d'analyse des lignes de la prescription</para>
		/// </summary>
		public PrescriptionLineAnalysisList PrescriptionLineAnalysisList
        {
			get {
                // Unlike the other getters, a zero handle is wrapped as is instead of giving null.
                return new PrescriptionLineAnalysisList(PrescriptionAnalysis_getPrescriptionLineAnalysisList(this._pointer));		
			}

		}

	}
}
