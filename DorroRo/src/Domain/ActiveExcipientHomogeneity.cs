namespace DorroRo.Domain
{
	/// <summary>
	/// Codes of active excipient homogeneity.
	/// ACTIVEEXCIPIENTHOMOGENEITY_NO_ACTIVE_EXCIPIENT : no common active excipient
	/// ACTIVEEXCIPIENTHOMOGENEITY_ALL_THE_SAME_ACTIVE_EXCIPIENTS : all packages have the same active excipients (with same terms)
	/// ACTIVEEXCIPIENTHOMOGENEITY_DIFFERENT_ACTIVE_EXCIPIENTS : packages have different active excipients
	/// </summary>
	public enum ActiveExcipientHomogeneity
	{
		/// <summary>
		/// The -1 null sentinel is shared by all these code sets. The real codes start at 0.
		/// </summary>
		ACTIVEEXCIPIENTHOMOGENEITY_JNULL = -1,
		ACTIVEEXCIPIENTHOMOGENEITY_NO_ACTIVE_EXCIPIENT,
		ACTIVEEXCIPIENTHOMOGENEITY_ALL_THE_SAME_ACTIVE_EXCIPIENTS,
		ACTIVEEXCIPIENTHOMOGENEITY_DIFFERENT_ACTIVE_EXCIPIENTS,
	}
}
