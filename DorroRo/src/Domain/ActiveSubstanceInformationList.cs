using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Liste des informations des principes actifs
	/// </summary>
	public class ActiveSubstanceInformationList : AbstractDalverexList<ActiveSubstanceInformation>
	{
        #region Methodes platform invoke
        ///<summary>
        /// Récupération d'un élément de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
		internal static extern int ActiveSubstanceInformationList_getItem(int list, int index);
		
        ///<summary>
        /// Récupération du nombre d'éléments de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActiveSubstanceInformationList_getCount(int list);
		
        ///<summary>
        /// Libération de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
		internal static extern void ActiveSubstanceInformationList_release(int list);
        #endregion

        #region Constructeurs
        ///<summary>
        /// Constructeur de la classe.
        ///</summary>
        ///<param name="pointer">pointeur natif de la liste.</param>
        internal ActiveSubstanceInformationList(int pointer) : base (pointer, ActiveSubstanceInformationList_getItem, ActiveSubstanceInformationList_getCount, ActiveSubstanceInformationList_release) { }

        ///<summary>
        /// Méthode qui converti le pointer en instance de ActiveSubstanceInformation.
        ///</summary>
        ///<param name="value">pointeur natif de l'élément.</param>
		internal override ActiveSubstanceInformation GetInstance(int value)
		{
			// Wraps each item handle in a new ActiveSubstanceInformation.
			return new ActiveSubstanceInformation(value);
		}
        #endregion

        #region Méthodes OVR
        public void Dispose() {
            // Releases the list and sets the handle to zero, as in the other lists.
            ActiveSubstanceInformationList_release(_pointer);
            _pointer = 0;
        }
        #endregion
	}
}
