/*
 * Turns managed prescription and patient inputs into native calls on the analysis library and
 * wraps the results. The library handle is stored by GetInstance and passed as the first argument
 * of every later call, so GetInstance must run before any other method. Sequences are copied into
 * arrays and passed with their lengths. Object results come back as int handles, where 0 becomes
 * null, and text results come back as native ANSI strings that are copied and then freed, where a
 * zero pointer becomes an empty string.
 */
namespace DorroRo.Services
{
	using System;
	using System.Runtime.InteropServices;
	using DorroRo.Domain;
	using System.Collections.Generic;

	public class DrugPrescriptionAnalysisService : AbstractDalverexService<DrugPrescriptionAnalysisService>
	{
		
		/// <summary>
		/// Library handle shared by every method; it stays 0 until GetInstance stores a value.
		/// </summary>
		private int vapi;

		[DllImport("dorroro.dll")]
		private static extern int DrugPrescriptionAnalysisService_getAlerts(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLineList, int nprescriptionLineList);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_getAlertsAsHTML(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLineList, int nprescriptionLineList);
		
		[DllImport("dorroro.dll")]
		private static extern int DrugPrescriptionAnalysisService_getAlertsFull(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLineList, int nprescriptionLineList, AlertOutput[] alertOutputList, int nalertOutputList);
		
		[DllImport("dorroro.dll")]
		private static extern int DrugPrescriptionAnalysisService_getAlertsWithoutAlertTypes(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLineList, int nprescriptionLineList, AlertType[] withoutAlertTypes, int nwithoutAlertTypes);
		
		[DllImport("dorroro.dll")]
		private static extern int DrugPrescriptionAnalysisService_getPrescriptionCostAnalysis(int vapi, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLines, int nprescriptionLines);
		
		[DllImport("dorroro.dll")]
		private static extern int DrugPrescriptionAnalysisService_getSummarizedAlert(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLineList, int nprescriptionLineList);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_patientFromObjToJson(int vapi, ref long dateOfBirth, Gender gender, int weight, int height, int weeksOfAmenorrhea, Breastfeeding breastFeeding, int creatin, HepaticInsufficiency hepaticInsufficiency, int[] allergyIdList, int nallergyIdList, int[] moleculeIdList, int nmoleculeIdList, int[] pathologyCim10IdList, int npathologyCim10IdList);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_patientFromObjToJsonUsingPathologyCodes(int vapi, ref long dateOfBirth, Gender gender, double weight, double height, int weeksOfAmenorrhea, Breastfeeding breastFeeding, int creatin, HepaticInsufficiency hepaticInsufficiency, int[] allergyIdList, int nallergyIdList, int[] moleculeIdList, int nmoleculeIdList, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] pathologyCodes, int npathologyCodes);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_prescriptionLineFromObjToJson(int vapi, double dose, int unitId, PosologyFrequencyType frequencyType, int[] indicationIdList, int nindicationIdList, int[] routeIdList, int nrouteIdList, int drugId, DrugType drugType);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_prescriptionLineFromObjToJsonUsingDrugCodes(int vapi, double dose, int unitId, PosologyFrequencyType frequencyType, int[] indicationIdList, int nindicationIdList, int[] routeIdList, int nrouteIdList, [MarshalAs(UnmanagedType.LPStr)] string drugCode, DrugCodeType drugCodeType, int duration, DurationType durationType);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_prescriptionLineInActivePrincipleDosesFromObjToJson(int vapi, double dose, DoseUnit doseUnit, PosologyFrequencyType frequencyType, int[] indicationIdList, int nindicationIdList, int[] routeIdList, int nrouteIdList, int drugId, DrugType drugType, int duration, DurationType durationType);
		
		[DllImport("dorroro.dll")]
		private static extern IntPtr DrugPrescriptionAnalysisService_prescriptionLineInDosesFromObjToJson(int vapi, double dose, int unitId, PosologyFrequencyType frequencyType, int[] indicationIdList, int nindicationIdList, int[] routeIdList, int nrouteIdList, int drugId, DrugType drugType, int duration, DurationType durationType);
		
		[DllImport("dorroro.dll")]
		private static extern int DrugPrescriptionAnalysisService_searchRecosByPrescriptions(int vapi, [MarshalAs(UnmanagedType.LPStr)] string patient, [MarshalAs(UnmanagedType.LPArray, ArraySubType=UnmanagedType.LPStr)] string[] prescriptionLineList, int nprescriptionLineList);

		/// <summary>
		/// Stores the given handle and returns this same instance, so every later call on it uses
		/// that handle.
		/// </summary>
		internal override DrugPrescriptionAnalysisService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}
		
		/// <summary>
		/// Sends the patient text and prescription lines to the library and wraps the returned
		/// analysis handle, or returns null when the handle is 0.
		/// </summary>
		public PrescriptionAnalysis GetAlerts(string patient, IEnumerable<string> prescriptionLineList)
		{
			// Copying the sequence into a List allows one enumeration that yields both the array
			// and its Count; a null sequence makes this constructor throw ArgumentNullException.
			List<String> prescriptionLineListArray = new List<string>(prescriptionLineList);
			
			// Strings are marshalled as ANSI, and the count is passed separately because the
			// native side receives only a raw array; an empty sequence sends an empty array and 0.
			int result = DrugPrescriptionAnalysisService_getAlerts(vapi, patient, prescriptionLineListArray.ToArray(), prescriptionLineListArray.Count);
			
			if(result != 0)
			{
				return new PrescriptionAnalysis(result);
			}
			
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Gets the alerts as HTML text, and returns an empty string, not null, when the library
		/// returns no text.
		/// </summary>
		public string GetAlertsAsHTML(string patient, IEnumerable<string> prescriptionLineList)
		{
			string objResult;
			
			List<String> prescriptionLineListArray = new List<string>(prescriptionLineList);
			
			IntPtr ptr = DrugPrescriptionAnalysisService_getAlertsAsHTML(vapi, patient, prescriptionLineListArray.ToArray(), prescriptionLineListArray.Count);
			
			if(ptr != System.IntPtr.Zero)
			{
				// The text must be copied into a managed string before the native buffer is freed
				// on the next line; in the reverse order the copy would read released memory.
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				// The returned buffer is freed through ProductLine.String_release, the same
				// release call used by every string-returning method in this class.
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Like GetAlerts, but also passes the caller's list of AlertOutput values with its count,
		/// and wraps the result as a PrescriptionAnalysisFull.
		/// </summary>
		public PrescriptionAnalysisFull GetAlertsFull(string patient, IEnumerable<string> prescriptionLineList, IEnumerable<AlertOutput> alertOutputList)
		{
			List<String> prescriptionLineListArray = new List<string>(prescriptionLineList);
			
			List< AlertOutput> alertOutputListArray = new List<AlertOutput>(alertOutputList);
			
			// Both sequences are copied into arrays first, so each count matches the array sent
			// with it.
			int result = DrugPrescriptionAnalysisService_getAlertsFull(vapi, patient, prescriptionLineListArray.ToArray(), prescriptionLineListArray.Count, alertOutputListArray.ToArray(), alertOutputListArray.Count);
			
			if(result != 0)
			{
				return new PrescriptionAnalysisFull(result);
			}
			
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Passes alert types to leave out of the analysis; an empty sequence sends 0 types.
		/// </summary>
		public PrescriptionAnalysis GetAlertsWithoutAlertTypes(string patient, IEnumerable<string> prescriptionLineList, IEnumerable<AlertType> withoutAlertTypes)
		{
			List<String> prescriptionLineListArray = new List<string>(prescriptionLineList);
			
			List< AlertType> withoutAlertTypesArray = new List<AlertType>(withoutAlertTypes);
			
			int result = DrugPrescriptionAnalysisService_getAlertsWithoutAlertTypes(vapi, patient, prescriptionLineListArray.ToArray(), prescriptionLineListArray.Count, withoutAlertTypesArray.ToArray(), withoutAlertTypesArray.Count);
			
			if(result != 0)
			{
				return new PrescriptionAnalysis(result);
			}
			
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Needs no patient, only the prescription lines; returns null when the library answers 0.
		/// </summary>
		public PrescriptionCostAnalysis GetPrescriptionCostAnalysis(IEnumerable<string> prescriptionLines)
		{
			List<String> prescriptionLinesArray = new List<string>(prescriptionLines);
			
			int result = DrugPrescriptionAnalysisService_getPrescriptionCostAnalysis(vapi, prescriptionLinesArray.ToArray(), prescriptionLinesArray.Count);
			
			if(result != 0)
			{
				return new PrescriptionCostAnalysis(result);
			}
			
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Returns a native list of drug/alert pairs wrapped as a DrugSummarizedAlertCoupleList, or
		/// null for handle 0.
		/// </summary>
		public DrugSummarizedAlertCoupleList GetSummarizedAlert(string patient, IEnumerable<string> prescriptionLineList)
		{
			List<String> prescriptionLineListArray = new List<string>(prescriptionLineList);
			
			int result = DrugPrescriptionAnalysisService_getSummarizedAlert(vapi, patient, prescriptionLineListArray.ToArray(), prescriptionLineListArray.Count);
			
			if(result != 0)
			{
				return new DrugSummarizedAlertCoupleList(result);
			}
			
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Builds the native JSON text for a patient from typed values, with weight and height as
		/// whole numbers, and returns an empty string when the library gives no text.
		/// </summary>
		public string PatientFromObjToJson(DateTime dateOfBirth, Gender gender, int weight, int height, int weeksOfAmenorrhea, Breastfeeding breastFeeding, int creatin, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> allergyIdList, IEnumerable<int> moleculeIdList, IEnumerable<int> pathologyCim10IdList)
		{
			string objResult;
			
			// Converts the birth date to whole seconds since 1970-01-01 UTC: 2000-01-01 00:00:00
			// gives 10957 days × 86400 = 946684800. DateTime subtraction ignores Kind, so a local
			// date is counted as if it were UTC, and the cast drops any fraction of a second
			// toward zero. Dates before 1970 give negative values.
			long dateOfBirthAsserted = (long) (dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			
			List<Int32> allergyIdListArray = new List<int>(allergyIdList);
			List<Int32> moleculeIdListArray = new List<int>(moleculeIdList);
			List<Int32> pathologyCim10IdListArray = new List<int>(pathologyCim10IdList);
			
			// The date goes by reference, so the library gets the address of the local copy;
			// anything it writes back there is discarded when the method returns.
			IntPtr ptr = DrugPrescriptionAnalysisService_patientFromObjToJson(vapi, ref dateOfBirthAsserted, gender, weight, height, weeksOfAmenorrhea, breastFeeding, creatin, hepaticInsufficiency, allergyIdListArray.ToArray(), allergyIdListArray.Count, moleculeIdListArray.ToArray(), moleculeIdListArray.Count, pathologyCim10IdListArray.ToArray(), pathologyCim10IdListArray.Count);
			
			if(ptr != System.IntPtr.Zero)
			{
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Same as PatientFromObjToJson except weight and height are doubles and pathologies are
		/// given as ANSI code strings instead of int ids.
		/// </summary>
		public string PatientFromObjToJsonUsingPathologyCodes(DateTime dateOfBirth, Gender gender, double weight, double height, int weeksOfAmenorrhea, Breastfeeding breastFeeding, int creatin, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> allergyIdList, IEnumerable<int> moleculeIdList, IEnumerable<string> pathologyCodes)
		{
			string objResult;
			
			// Same epoch-seconds conversion as the int-id variant, so both produce the same value
			// for the same birth date.
			long dateOfBirthAsserted = (long) (dateOfBirth - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			
			List<Int32> allergyIdListArray = new List<int>(allergyIdList);
			List<Int32> moleculeIdListArray = new List<int>(moleculeIdList);
			List< string> pathologyCodesArray = new List<string>(pathologyCodes);
			
			IntPtr ptr = DrugPrescriptionAnalysisService_patientFromObjToJsonUsingPathologyCodes(vapi, ref dateOfBirthAsserted, gender, weight, height, weeksOfAmenorrhea, breastFeeding, creatin, hepaticInsufficiency, allergyIdListArray.ToArray(), allergyIdListArray.Count, moleculeIdListArray.ToArray(), moleculeIdListArray.Count, pathologyCodesArray.ToArray(), pathologyCodesArray.Count);
			
			if(ptr != System.IntPtr.Zero)
			{
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Encodes one prescription line from a dose, unit id, frequency, indication and route ids
		/// and a drug id as native JSON text; no duration is passed in this variant.
		/// </summary>
		public string PrescriptionLineFromObjToJson(double dose, int unitId, PosologyFrequencyType frequencyType, IEnumerable<int> indicationIdList, IEnumerable<int> routeIdList, int drugId, DrugType drugType)
		{
			string objResult;
			
			List<Int32> indicationIdListArray = new List<int>(indicationIdList);
			List<Int32> routeIdListArray = new List<int>(routeIdList);
			
			// Each id list is sent as an array followed by its count, in the order the native
			// signature declares.
			IntPtr ptr = DrugPrescriptionAnalysisService_prescriptionLineFromObjToJson(vapi, dose, unitId, frequencyType, indicationIdListArray.ToArray(), indicationIdListArray.Count, routeIdListArray.ToArray(), routeIdListArray.Count, drugId, drugType);
			
			if(ptr != System.IntPtr.Zero)
			{
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Identifies the drug by an ANSI code string and its code type instead of an int id, and
		/// adds a duration with its type.
		/// </summary>
		public string PrescriptionLineFromObjToJsonUsingDrugCodes(double dose, int unitId, PosologyFrequencyType frequencyType, IEnumerable<int> indicationIdList, IEnumerable<int> routeIdList, string drugCode, DrugCodeType drugCodeType, int duration, DurationType durationType)
		{
			string objResult;
			
			List<Int32> indicationIdListArray = new List<int>(indicationIdList);
			List<Int32> routeIdListArray = new List<int>(routeIdList);
			
			IntPtr ptr = DrugPrescriptionAnalysisService_prescriptionLineFromObjToJsonUsingDrugCodes(vapi, dose, unitId, frequencyType, indicationIdListArray.ToArray(), indicationIdListArray.Count, routeIdListArray.ToArray(), routeIdListArray.Count, drugCode, drugCodeType, duration, durationType);
			
			if(ptr != System.IntPtr.Zero)
			{
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Gives the dose in active-principle terms through a DoseUnit enum instead of an int unit
		/// id, with a duration.
		/// </summary>
		public string PrescriptionLineInActivePrincipleDosesFromObjToJson(double dose, DoseUnit doseUnit, PosologyFrequencyType frequencyType, IEnumerable<int> indicationIdList, IEnumerable<int> routeIdList, int drugId, DrugType drugType, int duration, DurationType durationType)
		{
			string objResult;
			
			List<Int32> indicationIdListArray = new List<int>(indicationIdList);
			List<Int32> routeIdListArray = new List<int>(routeIdList);
			
			IntPtr ptr = DrugPrescriptionAnalysisService_prescriptionLineInActivePrincipleDosesFromObjToJson(vapi, dose, doseUnit, frequencyType, indicationIdListArray.ToArray(), indicationIdListArray.Count, routeIdListArray.ToArray(), routeIdListArray.Count, drugId, drugType, duration, durationType);
			
			if(ptr != System.IntPtr.Zero)
			{
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Same arguments as the drug-code variant except that the drug is given by id and type;
		/// the result is returned the same way, with an empty string when the library gives no
		/// text.
		/// </summary>
		public string PrescriptionLineInDosesFromObjToJson(double dose, int unitId, PosologyFrequencyType frequencyType, IEnumerable<int> indicationIdList, IEnumerable<int> routeIdList, int drugId, DrugType drugType, int duration, DurationType durationType)
		{
			string objResult;
			
			List<Int32> indicationIdListArray = new List<int>(indicationIdList);
			List<Int32> routeIdListArray = new List<int>(routeIdList);
			
			IntPtr ptr = DrugPrescriptionAnalysisService_prescriptionLineInDosesFromObjToJson(vapi, dose, unitId, frequencyType, indicationIdListArray.ToArray(), indicationIdListArray.Count, routeIdListArray.ToArray(), routeIdListArray.Count, drugId, drugType, duration, durationType);
			
			if(ptr != System.IntPtr.Zero)
			{
				objResult = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr);
				ProductLine.String_release(ptr);
			}
			
			else
			{
				objResult = "";
			}
			
			return objResult;
		}
		
		/// <summary>
		/// Looks up recommendations for the patient and prescription lines and wraps the handle as
		/// a CodedRecoList, or returns null when the library answers 0.
		/// </summary>
		public CodedRecoList SearchRecosByPrescriptions(string patient, IEnumerable<string> prescriptionLineList)
		{
			List<String> prescriptionLineListArray = new List<string>(prescriptionLineList);
			
			int result = DrugPrescriptionAnalysisService_searchRecosByPrescriptions(vapi, patient, prescriptionLineListArray.ToArray(), prescriptionLineListArray.Count);
			
			if(result != 0)
			{
				return new CodedRecoList(result);
			}
			
			else
			{
				return null;
			}
		}
	}
}
