namespace DorroRo.Domain
{
	/// <summary>
	/// Code of the drugs referential ids
	/// DRUGCODETYPE_PRODUCT_ID : DorroRo product id
	/// DRUGCODETYPE_PACKAGE_ID : DorroRo package id
	/// DRUGCODETYPE_COMMON_NAME_GROUP_ID : DorroRo specialty id
	/// DRUGCODETYPE_UCD_ID : ucd id composed of the code UCD13 and the name of the dispensation unit
	/// DRUGCODETYPE_UCD13 : (CIP / Datum ID) a 13 digit code officialy recognized.
	/// DRUGCODETYPE_UCD7 : (CIS) a 7 digit code officialy recognized.
	/// DRUGCODETYPE_CIP13 : (UCD / Datum ID) a 13 digit code officialy recognized.
	/// DRUGCODETYPE_CIP7 : (UCD-8) a 7 numerical digits officialy recognized.
	/// DRUGCODETYPE_EAN13 : (CODABAR) a 13 digit european code.
	/// DRUGCODETYPE_CIS : (UCD-8) a 7 numerical digits officialy recognized.
	/// </summary>
	public enum DrugCodeType
	{
		/// <summary>
		/// The order must match the native codes. The parenthesized names in the summary do not
		/// always match the member names, so go by the member name.
		/// </summary>
		DRUGCODETYPE_JNULL = -1,
		DRUGCODETYPE_PRODUCT_ID,
		DRUGCODETYPE_PACKAGE_ID,
		DRUGCODETYPE_COMMON_NAME_GROUP_ID,
		DRUGCODETYPE_UCD_ID,
		DRUGCODETYPE_UCD13,
		DRUGCODETYPE_UCD7,
		DRUGCODETYPE_CIP13,
		DRUGCODETYPE_CIP7,
		DRUGCODETYPE_EAN13,
		DRUGCODETYPE_CIS,
	}
}
