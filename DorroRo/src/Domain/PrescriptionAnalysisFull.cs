using System;
using System.Runtime.InteropServices;
using DorroRo;

namespace DorroRo.Domain
{
	/// <summary>
	/// <para>résultat d'une analyse de prescription et liste des alerte liée au résultat d'analyse</para>
	/// </summary>
	public class PrescriptionAnalysisFull : DalverexBean
	{
		/// <summary>
		/// Returns a handle to a native list of couples, not a single couple.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysisFull_getDrugSummarizedAlertCouple(int instance);

		[DllImport("dorroro.dll")]
		internal extern static IntPtr PrescriptionAnalysisFull_getHtmlAnalysis(int instance);

		[DllImport("dorroro.dll")]
		internal extern static int PrescriptionAnalysisFull_getPrescriptionAnalysis(int instance);

		[DllImport("dorroro.dll")]
		internal extern static void PrescriptionAnalysisFull_release(int list);


		internal PrescriptionAnalysisFull(int pointer)
		: base(pointer)
		{

		}

		~PrescriptionAnalysisFull()
		{
			PrescriptionAnalysisFull_release(_pointer);
		}

		new public void Dispose()
		{
			PrescriptionAnalysisFull_release(_pointer);
			_pointer = 0;
		}

		/// <summary>
		/// <para>recupere la liste du produit et de la liste d'alerte associe</para>
		/// </summary>
		public DrugSummarizedAlertCoupleList DrugSummarizedAlertCouple
        {
			// A zero handle is wrapped without a check, so callers never get null here.
			get { return new DrugSummarizedAlertCoupleList(PrescriptionAnalysisFull_getDrugSummarizedAlertCouple(this._pointer)); }

		}
		/// <summary>
		/// <para>recupere l'analyse en format html</para>
		/// </summary>
		public String HtmlAnalysis
		{
			// Reads an ANSI string at the native pointer; a null pointer yields null. The memory
			// is not freed here.
			get { return Marshal.PtrToStringAnsi(PrescriptionAnalysisFull_getHtmlAnalysis(this._pointer)); }

		}
		/// <summary>
		/// <para>recupere le résultat d'une analyse de prescription</para>
		/// </summary>
		public PrescriptionAnalysis PrescriptionAnalysis
		{
			get {
				// A zero handle gives null.
				int pointer = PrescriptionAnalysisFull_getPrescriptionAnalysis(this._pointer);

				if (pointer != 0)
				{
					return new PrescriptionAnalysis(pointer);
				}

				return null;
			}

		}

	}
}
