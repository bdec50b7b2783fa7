namespace DorroRo.Domain
{
	/// <summary>
	/// Type of alert
	/// ALERTTYPE_PRECAUTION : transverse answer about precautions
	/// ALERTTYPE_CONTRA_INDICATION : transverse answer about contra indications
	/// ALERTTYPE_ALLERGY : transverse answer about allergies
	/// ALERTTYPE_POSOLOGY : transverse answer about posology
	/// ALERTTYPE_PHYSICO_CHEMICAL_INTERACTION : transverse answer about physico chemical interactions
	/// ALERTTYPE_WARNING : transverse answer about warnings
	/// ALERTTYPE_SIDE_EFFECT : transverse answer about side effects
	/// ALERTTYPE_SURVEILLANCE : transverse answer about surveillance
	/// ALERTTYPE_REDUNDANT_ACTIVE_INGREDIENT : transverse answer about redundante active ingredients
	/// ALERTTYPE_DRUG_INTERACTION : transverse answer about drug interactions
	/// </summary>
	public enum AlertType
	{
		/// <summary>
		/// The order must match the native codes, so WARNING is 5.
		/// </summary>
		ALERTTYPE_JNULL = -1,
		ALERTTYPE_PRECAUTION,
		ALERTTYPE_CONTRA_INDICATION,
		ALERTTYPE_ALLERGY,
		ALERTTYPE_POSOLOGY,
		ALERTTYPE_PHYSICO_CHEMICAL_INTERACTION,
		ALERTTYPE_WARNING,
		ALERTTYPE_SIDE_EFFECT,
		ALERTTYPE_SURVEILLANCE,
		ALERTTYPE_REDUNDANT_ACTIVE_INGREDIENT,
		ALERTTYPE_DRUG_INTERACTION,
	}
}
