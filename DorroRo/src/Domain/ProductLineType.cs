namespace DorroRo.Domain
{
	/// <summary>
	/// The following constants, suffixed with "_PRODUCTID", are defined as standars suffixed products in order to avoid creating new instances if it exists yet.
	/// ID for all standard products initialized by the editor.
	/// </summary>
	public enum ProductLineType
	{
		/// <summary>
		/// Positional codes, from FR as 0 to ZAPI as 19.
		/// </summary>
		PRODUCTLINETYPE_JNULL = -1,
		PRODUCTLINETYPE_FR,
		PRODUCTLINETYPE_VXP,
		PRODUCTLINETYPE_VCD,
		PRODUCTLINETYPE_VDE,
		PRODUCTLINETYPE_VDEJ,
		PRODUCTLINETYPE_VXPJ,
		PRODUCTLINETYPE_PORTUGAL,
		PRODUCTLINETYPE_SPAIN,
		PRODUCTLINETYPE_BELGIUM_F,
		PRODUCTLINETYPE_BELGIUM_N,
		PRODUCTLINETYPE_BULGARIA,
		PRODUCTLINETYPE_BRASIL,
		PRODUCTLINETYPE_ABU_DHABI,
		PRODUCTLINETYPE_MEXICO,
		PRODUCTLINETYPE_CHILI,
		PRODUCTLINETYPE_UNITED_KINGDOM,
		PRODUCTLINETYPE_INTERNATIONAL,
		PRODUCTLINETYPE_HOPTIMAL,
		PRODUCTLINETYPE_EVIDAL,
		PRODUCTLINETYPE_ZAPI,
	}
}
