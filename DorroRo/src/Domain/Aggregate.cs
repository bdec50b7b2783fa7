namespace DorroRo.Domain
{
	/// <summary>
	/// Code of the aggregates levels defined for DrugService.Search
	/// AGGREGATE_COMPOSITION : aggregates on composition
	/// AGGREGATE_UNIT : aggregates on active substances
	/// AGGREGATE_ATC_CLASSIFICATION : aggregates on ATC classification
	/// AGGREGATE_GALENIC : aggregates on galenic form
	/// AGGREGATE_DRUG : aggregates on Product
	/// AGGREGATE_INDICATION : aggregates on Indication
	/// AGGREGATE_INDICATORS : aggregates on Indication category
	/// AGGREGATE_COMPANY : aggregates on company
	/// AGGREGATE_INDICATION_NO_AMM : aggregates on Indication without AMM
	/// </summary>
	/// <seealso cref="DorroRo.Services.DrugService"/>
	public enum Aggregate
	{
		/// <summary>
		/// The ordinals must match the native aggregate codes in this order.
		/// </summary>
		AGGREGATE_JNULL = -1,
		AGGREGATE_COMPOSITION,
		AGGREGATE_UNIT,
		AGGREGATE_ATC_CLASSIFICATION,
		AGGREGATE_GALENIC,
		AGGREGATE_DRUG,
		AGGREGATE_INDICATION,
		AGGREGATE_INDICATORS,
		AGGREGATE_COMPANY,
		AGGREGATE_INDICATION_NO_AMM,
	}
}
