namespace DorroRo
{
	/// <summary>
	/// Classe abstraite de service.
	/// </summary>
	/// <typeparam name="T">type défini.</typeparam>
	public abstract class AbstractDalverexService<T> where T : AbstractDalverexService<T>
	{
		/// <summary>
		/// Construit le service.
		/// </summary>
		protected AbstractDalverexService ()
		{
		}

        /// <summary>
        /// Methode pour acceder à la liste.
        /// </summary>
        /// <param name="vapi">instance de DorroRo</param>
        /// <returns>instance de service.</returns>
        internal abstract T GetInstance(int vapi);
	}
}
