namespace DorroRo.Domain
{
	/// <summary>
	/// Means of alert output.
	/// ALERTOUTPUT_SUMMARIZED : It only contains one line of text that summarizes all kinds of message.
	/// ALERTOUTPUT_ALERTS : Gather all message in a list of triple object : an alert type, a level and a text of messa
	/// ALERTOUTPUT_HTML : If message is only in html, then this value is selected.
	/// </summary>
	public enum AlertOutput
	{
		/// <summary>
		/// Values are positional, so SUMMARIZED is 0 and HTML is 2.
		/// </summary>
		ALERTOUTPUT_JNULL = -1,
		ALERTOUTPUT_SUMMARIZED,
		ALERTOUTPUT_ALERTS,
		ALERTOUTPUT_HTML,
	}
}
