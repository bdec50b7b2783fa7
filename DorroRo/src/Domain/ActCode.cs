namespace DorroRo.Domain
{
	/// <summary>
	/// Specific codes defined for DalverexDB.
	/// ACTCODE_AAD : Asmr does not exist for this product
	/// ACTCODE_AAR : Asmr not available for this product
	/// ACTCODE_MAC : Minimum number of dispensation unit at once
	/// ACTCODE_MAD : Maximum number of dispensation unit at once
	/// ACTCODE_OPT : Other products made of same active principles route and dosage form
	/// ACTCODE_ORC : Other products lines for sale
	/// ACTCODE_PA : Packages actually available
	/// ACTCODE_PAN : Packages actually available and within NHS quotation
	/// ACTCODE_PEX : Exclusive product available only by Dalverex
	/// ACTCODE_PH1 : Packages disapeared for more than 1 year
	/// ACTCODE_PH4 : Packages disapeared less than 4 year ago
	/// ACTCODE_PH7 : Packages disapeared less than 7 year ago
	/// ACTCODE_PHN : Packages disapeared in normalized NHS quotation
	/// ACTCODE_PII : Foreign packages
	/// ACTCODE_VEH : Unification of PHN and PH1
	/// ACTCODE_PMR : Packages with "Prix Maximum de Revient"
	/// ACTCODE_ARO : Packages actually available and within ATU quotation
	/// ACTCODE_GLU : Packages within "Administration Gratuite des Lôts d'Urgence"
	/// ACTCODE_PAU : Unique packages
	/// ACTCODE_PH2 : Packages disapeared less than 2 year ago
	/// ACTCODE_PME : Packages actually available with ATU nomin or ATU cohorte
	/// ACTCODE_TNS : Unification of PA and PII and PHN
	/// ACTCODE_VER : Hypothetical packages
	/// ACTCODE_LEN : Packages within "hospital use only" quotation
	/// ACTCODE_LUN : Packages under "hospital use only" quotation (GHSCH)
	/// ACTCODE_POC : Packages under "OutPatient medical care" quotation
	/// ACTCODE_PG7 : Packages under "pharmacy use only" quotation
	/// ACTCODE_PDM : Packages with "pharmacy use only" quotation equal to "hospital use only" quotation
	/// ACTCODE_PMH : Packages with "pharmacy use only" quotation less than "hospital use only" quotation
	/// </summary>
	public enum ActCode
	{
		/// <summary>
		/// JNULL is -1 and marks an absent value. The other members count from 0 in declaration
		/// order, so inserting a member shifts every later value.
		/// </summary>
		ACTCODE_JNULL = -1,
		ACTCODE_AAD,
		ACTCODE_AAR,
		ACTCODE_MAC,
		ACTCODE_MAD,
		ACTCODE_OPT,
		ACTCODE_ORC,
		ACTCODE_PA,
		ACTCODE_PAN,
		ACTCODE_PEX,
		ACTCODE_PH1,
		ACTCODE_PH4,
		ACTCODE_PH7,
		ACTCODE_PHN,
		ACTCODE_PII,
		ACTCODE_VEH,
		ACTCODE_PMR,
		ACTCODE_ARO,
		ACTCODE_GLU,
		ACTCODE_PAU,
		ACTCODE_PH2,
		ACTCODE_PME,
		ACTCODE_TNS,
		ACTCODE_VER,
		ACTCODE_LEN,
		ACTCODE_LUN,
		ACTCODE_POC,
		ACTCODE_PG7,
		ACTCODE_PDM,
		ACTCODE_PMH,
		/// <summary>
		/// DVO has no description in the summary. It takes the next ordinal after PMH.
		/// </summary>
		ACTCODE_DVO,
	}
}
