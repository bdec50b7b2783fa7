/*
 * Forwards dosing checks and searches to dorroro.dll, with one exported function for each public
 * method. GetInstance stores a library handle in vapi and returns this same object, and every
 * later call passes that handle first; until GetInstance runs, calls pass 0. Each method copies
 * its id collections into arrays and passes each array with its length, then wraps a nonzero int
 * result in the matching result type, or returns null when the library returns 0.
 * GetAmmPosologyByProductId alone returns text: it copies the native string, frees it, and gives
 * an empty string instead of null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DorroRo.Domain;
namespace DorroRo.Services
{
	public class PosologyService : AbstractDalverexService<PosologyService>
	{

		/// <summary>
		/// The native side receives each int[] only as a pointer to its first element, so the
		/// element count follows each array. Enum arguments cross as their underlying integer
		/// values, and bool crosses as a 4-byte Win32 BOOL under default marshalling.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds")]
		static extern int PosologyService_checkActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds(
			int vapi, int commonNameGroupId, double dose, DoseUnit doseUnit, bool administrationDividedPerTimeUnit,
			double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue,
			DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue,
			DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance,
			HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds,
			int nrouteIds);

		/// <summary>
		/// Same argument layout as the common-name-group check, with a product id in place of the
		/// group id.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkActivePrincipleDoseForProductIdIndicationIdsRouteIds")]
		static extern int PosologyService_checkActivePrincipleDoseForProductIdIndicationIdsRouteIds(
			int vapi, int productId, double dose, DoseUnit doseUnit, bool administrationDividedPerTimeUnit,
			double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue,
			DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue,
			DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance,
			HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds,
			int nrouteIds);

		/// <summary>
		/// Takes a single dose, a unit enum and a frequency type with the patient fields. It has
		/// none of the divided-administration, frequency value, frequency detail or duration
		/// arguments of the fuller checks.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkDailyActivePrincipleDoseByProductId")]
		static extern int PosologyService_checkDailyActivePrincipleDoseByProductId(int vapi, int productId, double dose, DoseUnit doseUnit, PosologyFrequencyType frequencyType, Gender gender,
		float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
		int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

		/// <summary>
		/// Differs from the active-principle daily check only in taking the unit as an int id
		/// instead of a DoseUnit value.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkDailyDoseByProductId")]
		static extern int PosologyService_checkDailyDoseByProductId(int vapi, int productId, double dose, int unitId, PosologyFrequencyType frequencyType, Gender gender,
		float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
		int[] indicationIds, int nindicationIds, int[] routeIds, int nrouteIds);

		/// <summary>
		/// Mirrors the active-principle check for a common name group, except that the unit is an
		/// int unitId rather than a DoseUnit.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds")]
		static extern int PosologyService_checkNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds(
			int vapi, int commonNameGroupId, double dose, int unitId, bool administrationDividedPerTimeUnit,
			double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue,
			DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue,
			DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance,
			HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds,
			int nrouteIds);

		/// <summary>
		/// Product-id form of the number-of-dose check, with arguments in the same order as the
		/// group form.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkNumberOfDoseForProductIdIndicationIdsRouteIds")]
		static extern int PosologyService_checkNumberOfDoseForProductIdIndicationIdsRouteIds(
			int vapi, int productId, double dose, int unitId, bool administrationDividedPerTimeUnit,
			double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail, int durationValue,
			DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue,
			DurationType thirdDurationType, Gender gender, float age, float weight, int height, int creatinClearance,
			HepaticInsufficiency hepaticInsufficiency, int[] indicationIds, int nindicationIds, int[] routeIds,
			int nrouteIds);

		/// <summary>
		/// Takes only one duration value and type, where the dose checks take three pairs.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_checkTreatmentDurationByProductId")]
		static extern int PosologyService_checkTreatmentDurationByProductId(int vapi, int productId,
																			int durationValue, DurationType durationType,
                                                                            Gender gender, float age, float weight,
                                                                            int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
                                                                            int[] indicationIds, int nindicationIds,
                                                                            int[] routeIds, int nrouteIds);

		/// <summary>
		/// Page number and size are passed through unchanged, and the returned int is wrapped as a
		/// paged result.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_getAllUnits")]
		static extern int PosologyService_getAllUnits(int vapi,
                                                      int pageNumber, int pageSize);

		/// <summary>
		/// Unlike the other imports, this returns a raw string pointer, which the caller copies and
		/// then frees.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_getAmmPosologyByProductId")]
		static extern IntPtr PosologyService_getAmmPosologyByProductId(int vapi, int productId);

		/// <summary>
		/// The active-principle dose search and the dose search share one layout: the product id,
		/// the patient fields, then both id arrays, each followed by its count.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchActivePrincipleDosesByProductId")]
		static extern int PosologyService_searchActivePrincipleDosesByProductId(int vapi, int productId,
																			Gender gender, float age, float weight,
                                                                            int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
                                                                            int[] indicationIds, int nindicationIds,
                                                                            int[] routeIds, int nrouteIds);

		/// <summary>
		/// The dose unit searches take only the id, with no patient fields or filters.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchDoseUnitByCommonNameGroupId")]
		static extern int PosologyService_searchDoseUnitByCommonNameGroupId(int vapi, int commonNameGroupId);

		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchDoseUnitByProductId")]
		static extern int PosologyService_searchDoseUnitByProductId(int vapi, int productId);

		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchDosesByProductId")]
		static extern int PosologyService_searchDosesByProductId(int vapi, int productId,
    Gender gender, float age, float weight,
        int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
        int[] indicationIds, int nindicationIds,
        int[] routeIds, int nrouteIds);

		/// <summary>
		/// The route searches take indication ids but no route ids, so only one array and its count
		/// follow the patient fields.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchPosologyRouteByCommonNameGroupId")]
		static extern int PosologyService_searchPosologyRouteByCommonNameGroupId(int vapi, int commonNameGroupId,
                                                                                 Gender gender, float age, float weight,
                                                                                 int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
                                                                                 int[] indicationIds, int nindicationIds);

		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchPosologyRouteByProductId")]
		static extern int PosologyService_searchPosologyRouteByProductId(int vapi, int productId,
																		 Gender gender, float age, float weight, int height,
                                                                         int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
                                                                         int[] indicationIds, int nindicationIds);

		/// <summary>
		/// The posology unit searches, like the dose unit ones, send only the handle and a single
		/// id.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchPosologyUnitByCommonNameGroupId")]
		static extern int PosologyService_searchPosologyUnitByCommonNameGroupId(int vapi, int commonNameGroupId);

		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchPosologyUnitByProductId")]
		static extern int PosologyService_searchPosologyUnitByProductId(int vapi, int productId);

		[DllImport("dorroro.dll", EntryPoint="PosologyService_searchPosologyUnitByUcdId")]
		static extern int PosologyService_searchPosologyUnitByUcdId(int vapi, int ucdId);

        /// <summary>
        /// Library handle passed as the first argument to every native call; it stays 0 until
        /// GetInstance stores a value.
        /// </summary>
        private int vapi = 0;

		/// <summary>
		/// Mutates and returns this same object rather than a new one, so a second call replaces
		/// the handle for every caller holding this service.
		/// </summary>
		internal override PosologyService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Sends a dose expressed as a DoseUnit for a common name group, with three duration pairs,
		/// the patient fields and both id filters. It returns the library's result wrapped as
		/// CommonNameGroupPosologyAlertList, or null when the library returns 0.
		/// </summary>
		public CommonNameGroupPosologyAlertList CheckActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds(int commonNameGroupId, double dose, DoseUnit doseUnit, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail,
                                                                                                                     int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age,
                                                                                                                     float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			// new List<int>(...) enumerates the sequence once and throws ArgumentNullException on
			// null, and an empty sequence gives a zero-length array and a count of 0. For example,
			// indication ids {12, 40} become [12, 40] with a count of 2.
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			// Arguments go in the exact order of the import declaration. The native call matches
			// by position, so reordering either side misaligns every later parameter.
			pointer = PosologyService_checkActivePrincipleDoseForCommonNameGroupIdIndicationIdsRouteIds(this.vapi, commonNameGroupId, dose, doseUnit, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			// 0 from the library is the no-result signal and becomes null; any other value is
			// wrapped.
			if(pointer != 0)
			{
				return new CommonNameGroupPosologyAlertList(pointer);
			}
			return null;
		}

		public PosologyAlertList CheckActivePrincipleDoseForProductIdIndicationIdsRouteIds(int productId, double dose, DoseUnit doseUnit, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail,
                                                                                           int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight,
                                                                                           int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			// Same conversion as above: each sequence is enumerated once into an array whose
			// Length is passed as the count.
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			pointer = PosologyService_checkActivePrincipleDoseForProductIdIndicationIdsRouteIds(this.vapi, productId, dose, doseUnit, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				// The product form returns PosologyAlertList, while the group form returns
				// CommonNameGroupPosologyAlertList.
				return new PosologyAlertList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Returns a single PosologyAlerts wrapper rather than a list, and neither the durations
		/// nor the divided-administration flag are passed.
		/// </summary>
		public PosologyAlerts CheckDailyActivePrincipleDoseByProductId(int productId, double dose, DoseUnit doseUnit, PosologyFrequencyType frequencyType, Gender gender,
		float age, float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency,
		IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			// indicationIds_.Length and routeIds_.Length are read from the copied arrays, so the
			// counts match the data sent.
			pointer = PosologyService_checkDailyActivePrincipleDoseByProductId(this.vapi, productId, dose, doseUnit, frequencyType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new PosologyAlerts(pointer);
			}
			return null;
		}

		/// <summary>
		/// Same flow as CheckDailyActivePrincipleDoseByProductId, but the unit is an int, so
		/// callers pass a unit id instead of a DoseUnit value.
		/// </summary>
		public PosologyAlerts CheckDailyDoseByProductId(int productId, double dose, int unitId, PosologyFrequencyType frequencyType, Gender gender, float age, float weight,
			int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			pointer = PosologyService_checkDailyDoseByProductId(this.vapi, productId, dose, unitId, frequencyType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new PosologyAlerts(pointer);
			}
			return null;
		}

		/// <summary>
		/// Group form of the number-of-dose check; it takes an int unitId where the
		/// active-principle form takes a DoseUnit.
		/// </summary>
		public CommonNameGroupPosologyAlertList CheckNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds(int commonNameGroupId, double dose, int unitId, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail,
                                                                                                           int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age,
                                                                                                           float weight, int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			// The three duration value and type pairs are forwarded unchanged and in order, and
			// none of them is validated here.
			pointer = PosologyService_checkNumberOfDoseForCommonNameGroupIdIndicationIdsRouteIds(this.vapi, commonNameGroupId, dose, unitId, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new CommonNameGroupPosologyAlertList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Product form of the number-of-dose check, with the same parameters as the group form
		/// apart from the id.
		/// </summary>
		public PosologyAlertList CheckNumberOfDoseForProductIdIndicationIdsRouteIds(int productId, double dose, int unitId, bool administrationDividedPerTimeUnit, double frequency, PosologyFrequencyType frequencyType, int frequencyTypeDetail,
                                                                                    int durationValue, DurationType durationType, int secondDurationValue, DurationType secondDurationType, int thirdDurationValue, DurationType thirdDurationType, Gender gender, float age, float weight,
                                                                                    int height, int creatinClearance, HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			// A zero result returns null, so callers need a null check before iterating the
			// alerts.
			pointer = PosologyService_checkNumberOfDoseForProductIdIndicationIdsRouteIds(this.vapi, productId, dose, unitId, administrationDividedPerTimeUnit, frequency, frequencyType, frequencyTypeDetail, durationValue, durationType, secondDurationValue, secondDurationType, thirdDurationValue, thirdDurationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new PosologyAlertList(pointer);
			}
			return null;
		}
		/// <summary>
		/// Passes one duration value and type pair plus the patient fields and both id filters, and
		/// returns null when the library gives 0.
		/// </summary>
		public PosologyAlerts CheckTreatmentDurationByProductId(int productId, int durationValue, DurationType durationType, Gender gender, float age,
                                                                                              float weight, int height, int creatinClearance, HepaticInsufficiency  hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			// Of the check methods, only this one sends no dose or unit, just the duration with
			// the patient data.
			pointer = PosologyService_checkTreatmentDurationByProductId(this.vapi, productId, durationValue, durationType, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new PosologyAlerts(pointer);
			}
			return null;
		}

		/// <summary>
		/// Has no range checks: pageNumber and pageSize go to the library as given, and a 0 result
		/// becomes null.
		/// </summary>
		public PagedResultUnit GetAllUnits(int pageNumber, int pageSize)
		{
			int pointer;
			pointer = PosologyService_getAllUnits(this.vapi, pageNumber, pageSize);
			if(pointer != 0)
			{
				return new PagedResultUnit(pointer);
			}
			return null;
		}
		/// <summary>
		/// The only method here that returns text, and it returns an empty string rather than null
		/// when no native string comes back.
		/// </summary>
		public string GetAmmPosologyByProductId(int productId)
		{
			string result;
			IntPtr pointer = PosologyService_getAmmPosologyByProductId(this.vapi, productId);
			if (pointer != IntPtr.Zero) {
				// The native text is copied first: PtrToStringAnsi reads up to the terminating
				// zero byte into a managed string.
				result = Marshal.PtrToStringAnsi(pointer);
				// Frees the native buffer right after the copy; reading pointer after this line
				// would touch freed memory.
				ProductLine.String_release(pointer);
			} else {
				// A zero pointer maps to an empty string, so callers cannot tell a missing result
				// from an empty one.
				result = "";
			}
			return result;
		}

		/// <summary>
		/// The patient fields and both id filters are forwarded with the product id, and the result
		/// is wrapped as ActivePrincipleDosesList, or null on 0.
		/// </summary>
		public ActivePrincipleDosesList SearchActivePrincipleDosesByProductId(int productId, Gender gender, float age, float weight, int height, int creatinClearance,
		                                                                                                       HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			pointer = PosologyService_searchActivePrincipleDosesByProductId(this.vapi, productId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new ActivePrincipleDosesList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Takes only the group id; no patient fields or filters are sent.
		/// </summary>
		public DoseUnitList SearchDoseUnitByCommonNameGroupId(int commonNameGroupId)
		{
			int pointer;
			pointer = PosologyService_searchDoseUnitByCommonNameGroupId(this.vapi, commonNameGroupId);
			if(pointer != 0)
			{
				return new DoseUnitList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Product form of the dose unit search, with the same rule that 0 becomes null.
		/// </summary>
		public DoseUnitList SearchDoseUnitByProductId(int productId)
		{
			int pointer;
			pointer = PosologyService_searchDoseUnitByProductId(this.vapi, productId);
			if(pointer != 0)
			{
				return new DoseUnitList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Same argument list as SearchActivePrincipleDosesByProductId, but the result is wrapped
		/// as NumberOfDosesList.
		/// </summary>
		public NumberOfDosesList SearchDosesByProductId(int productId, Gender gender, float age, float weight, int height, int creatinClearance,
		                                                                            HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds, IEnumerable<int> routeIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			int[] routeIds_ = new List<int>(routeIds).ToArray();
			// Both arrays and their counts go last, matching the import's parameter order.
			pointer = PosologyService_searchDosesByProductId(this.vapi, productId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length, routeIds_, routeIds_.Length);
			if(pointer != 0)
			{
				return new NumberOfDosesList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Only indication ids are converted, because route ids are not part of this search.
		/// </summary>
		public CommonNameGroupPosologyRouteList SearchPosologyRouteByCommonNameGroupId(int commonNameGroupId,
																																		Gender gender, float age, float weight,
																																		int height, int creatinClearance,
																																		HepaticInsufficiency hepaticInsufficiency,
																																		IEnumerable<int> indicationIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			// Only one array and its count are passed, matching the import's shorter signature.
			pointer = PosologyService_searchPosologyRouteByCommonNameGroupId(this.vapi, commonNameGroupId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length);
			if(pointer != 0)
			{
				return new CommonNameGroupPosologyRouteList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Product form of the route search; the result is a plain RouteList rather than a
		/// common-name-group list.
		/// </summary>
		public RouteList SearchPosologyRouteByProductId(int productId, Gender gender, float age, float weight, int height, int creatinClearance,
                                                        HepaticInsufficiency hepaticInsufficiency, IEnumerable<int> indicationIds)
		{
			int pointer;
			int[] indicationIds_ = new List<int>(indicationIds).ToArray();
			// Passes the same patient fields as the group form, with the product id in place of
			// the group id.
			pointer = PosologyService_searchPosologyRouteByProductId(this.vapi, productId, gender, age, weight, height, creatinClearance, hepaticInsufficiency, indicationIds_, indicationIds_.Length);
			if(pointer != 0)
			{
				return new RouteList(pointer);
			}
			return null;
		}

		/// <summary>
		/// The group form returns CommonNameGroupPosologyUnitList, not PosologyUnitList.
		/// </summary>
		public CommonNameGroupPosologyUnitList SearchPosologyUnitByCommonNameGroupId(int commonNameGroupId)
		{
			int pointer;
			pointer = PosologyService_searchPosologyUnitByCommonNameGroupId(this.vapi, commonNameGroupId);
			if(pointer != 0)
			{
				return new CommonNameGroupPosologyUnitList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Returns a PosologyUnitList whose items are PosologyUnit wrappers over native handles.
		/// </summary>
		public PosologyUnitList SearchPosologyUnitByProductId(int productId)
		{
			int pointer;
			pointer = PosologyService_searchPosologyUnitByProductId(this.vapi, productId);
			if(pointer != 0)
			{
				return new PosologyUnitList(pointer);
			}
			return null;
		}

		/// <summary>
		/// Same result type as the product search, keyed by a ucd id instead.
		/// </summary>
		public PosologyUnitList SearchPosologyUnitByUcdId(int ucdId)
		{
			int pointer;
			pointer = PosologyService_searchPosologyUnitByUcdId(this.vapi, ucdId);
			if(pointer != 0)
			{
				// Each call creates a new list wrapper and no result is cached, so repeated calls
				// query the library again.
				return new PosologyUnitList(pointer);
			}
			return null;
		}

	}
}
