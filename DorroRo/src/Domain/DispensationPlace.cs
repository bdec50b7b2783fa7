namespace DorroRo.Domain
{
	/// <summary>
	/// Texte : When not null, this is in which place are dispensated all packages of a product (hospital or pharmacy).
	/// DISPENSATIONPLACE_HOSPITAL : Dispensation place is in hospital
	/// DISPENSATIONPLACE_PHARMACY : Dispensation place is in pharmacy
	/// DISPENSATIONPLACE_NOT_HOMOGENEOUS : Packages are not homogeneous
	/// </summary>
	public enum DispensationPlace
	{
		/// <summary>
		/// NOT_HOMOGENEOUS is 2 and applies when packages differ. JNULL is used when no place is
		/// set.
		/// </summary>
		DISPENSATIONPLACE_JNULL = -1,
		DISPENSATIONPLACE_HOSPITAL,
		DISPENSATIONPLACE_PHARMACY,
		DISPENSATIONPLACE_NOT_HOMOGENEOUS,
	}
}
