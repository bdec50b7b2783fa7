using System.Runtime.InteropServices;
using DorroRo;

namespace DorroRo.Domain
{
	/// <summary>
	/// <para>résultat d'une analyse des co&ucirc;ts de la prescription</para>
	/// </summary>
	public class PrescriptionCostAnalysis : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionCostAnalysis_getEvaluatedPrescriptionLineCount(int instance);

		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionCostAnalysis_getIgnoredPrescriptionLineCount(int instance);

		/// <summary>
		/// Prices come back as single-precision floats from native code.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal extern static float PrescriptionCostAnalysis_getMaxPrice(int instance);

		[DllImport("dorroro.dll")]
		internal extern static float PrescriptionCostAnalysis_getMinPrice(int instance);

		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionCostAnalysis_getPrescriptionLineCostList(int instance);

		[DllImport("dorroro.dll")]
		internal extern static void PrescriptionCostAnalysis_release(int list);


		internal PrescriptionCostAnalysis(int pointer)
		: base(pointer)
		{

		}

		/// <summary>
		/// Also runs after Dispose, with the handle then 0.
		/// </summary>
		~PrescriptionCostAnalysis()
		{
			PrescriptionCostAnalysis_release(_pointer);
		}

		/// <summary>
		/// Hides the base Dispose; later reads pass a zero handle.
		/// </summary>
		new public void Dispose()
		{
			PrescriptionCostAnalysis_release(_pointer);
			_pointer = 0;
		}

		/// <summary>
		/// <para>recupere le nombre de traitement correctement renseigné</para>
		/// </summary>
		public int EvaluatedPrescriptionLineCount
        {
			get { return PrescriptionCostAnalysis_getEvaluatedPrescriptionLineCount(this._pointer); }

		}
		/// <summary>
		/// <para>recupere le nombre de traitement mal renseigné</para>
		/// </summary>
		public int IgnoredPrescriptionLineCount
		{
			get { return PrescriptionCostAnalysis_getIgnoredPrescriptionLineCount(this._pointer); }

		}
		/// <summary>
		/// <para>recupere le prix maximal du traitment</para>
		/// </summary>
		public float MaxPrice
        {
			get { return PrescriptionCostAnalysis_getMaxPrice(this._pointer); }

		}
		/// <summary>
		/// <para>recupere le prix minimal du traitment</para>
		/// </summary>
		public float MinPrice
		{
			get { return PrescriptionCostAnalysis_getMinPrice(this._pointer); }

		}
		/// <summary>
		/// <para>recupere la liste du coût du traitement</para>
		/// </summary>
		public PrescriptionLineCostList PrescriptionLineCostList
		{
			// A zero handle is wrapped without a null check.
			get { return new PrescriptionLineCostList(PrescriptionCostAnalysis_getPrescriptionLineCostList(this._pointer)); }

		}

	}
}
