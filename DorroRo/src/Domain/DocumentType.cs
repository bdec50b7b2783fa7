namespace DorroRo.Domain
{
	/// <summary>
	/// Codes of every documents type : MONO, IRIS, SAUMON, VDF, MONO_SUPP, MONO_THERA, RCP, VMPFR, VMPCLASS, FIT, PGR, BUM, PTT, RCP_DALVEREX, SNA, IDD and ALD.
	/// DOCUMENTTYPE_MONO : MONOVISUEL product form (complete web content, mà animated gifs and media, dynamic interactions, ...)
	/// DOCUMENTTYPE_IRIS : IRIS product form
	/// DOCUMENTTYPE_SAUMON : SAUMON product form
	/// DOCUMENTTYPE_VDF : FR product form
	/// DOCUMENTTYPE_MONO_SUPP : MONOVISUEL product form : technical supplement page
	/// DOCUMENTTYPE_MONO_THERA : MONOVISUEL product form : therapeutical reminder page
	/// DOCUMENTTYPE_RCP : MONOVISUEL product form : CRP (Caractéristiques du Produit) page
	/// DOCUMENTTYPE_VMPFR : IRIS CD product form
	/// DOCUMENTTYPE_VMPCLASS : IRIS CD classification
	/// DOCUMENTTYPE_FIT : MONOVISUEL product form : product summary in index
	/// DOCUMENTTYPE_PGR : MONOVISUEL product form : pictures gallery
	/// DOCUMENTTYPE_BUM : MONOVISUEL product form : checking the use of medicament
	/// DOCUMENTTYPE_PTT : MONOVISUEL product form : patient notice page
	/// DOCUMENTTYPE_RCP_DALVEREX : MONOVISUEL product form : summary of product characteristics
	/// DOCUMENTTYPE_SNA : MONOVISUEL medication selection
	/// DOCUMENTTYPE_IDD : IRIS select medications dictionary
	/// DOCUMENTTYPE_ALD : MONOVISUEL product form : long term condition (ALD)
	/// </summary>
	/// <seealso cref="DorroRo.Domain.Document.Type"/>
	public enum DocumentType
	{
		/// <summary>
		/// Positional codes. The order must follow the list in the summary, so ALD is 16.
		/// </summary>
		DOCUMENTTYPE_JNULL = -1,
		DOCUMENTTYPE_MONO,
		DOCUMENTTYPE_IRIS,
		DOCUMENTTYPE_SAUMON,
		DOCUMENTTYPE_VDF,
		DOCUMENTTYPE_MONO_SUPP,
		DOCUMENTTYPE_MONO_THERA,
		DOCUMENTTYPE_RCP,
		DOCUMENTTYPE_VMPFR,
		DOCUMENTTYPE_VMPCLASS,
		DOCUMENTTYPE_FIT,
		DOCUMENTTYPE_PGR,
		DOCUMENTTYPE_BUM,
		DOCUMENTTYPE_PTT,
		DOCUMENTTYPE_RCP_DALVEREX,
		DOCUMENTTYPE_SNA,
		DOCUMENTTYPE_IDD,
		DOCUMENTTYPE_ALD,
	}
}
