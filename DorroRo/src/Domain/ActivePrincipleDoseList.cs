using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	///<summary>
    /// Liste des doses de principe actif.
	///</summary>
	public class ActivePrincipleDoseList : AbstractDalverexList<ActivePrincipleDose>
	{
        #region Methodes platform invoke

        ///<summary>
        /// Récupération d'un élément de la liste.
        ///</summary>
		[DllImport("dorroro.dll")]
		internal static extern int ActivePrincipleDoseList_getItem(int list, int index);
		
        ///<summary>
        /// Récupération du nombre d'éléments de la liste.
        ///</summary>
		[DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoseList_getCount(int list);
		
        ///<summary>
        /// Libération de la liste.
        ///</summary>
		[DllImport("dorroro.dll")]
		internal static extern void ActivePrincipleDoseList_release(int list);
		

        #endregion

        #region Constructeurs
        ///<summary>
        /// Constructeur de la classe.
        ///</summary>
        ///<param name="pointer">pointeur natif de la liste.</param>
        internal ActivePrincipleDoseList(int pointer) : base(pointer, ActivePrincipleDoseList_getItem, ActivePrincipleDoseList_getCount, ActivePrincipleDoseList_release) {}

        ///<summary>
        /// Méthode qui converti le pointer en instance de ActivePrincipleDose
        ///</summary>
        ///<param name="value">pointeur natif de l'élément.</param>
        internal override ActivePrincipleDose GetInstance(int value) {
            // Each index access wraps the native item in a new ActivePrincipleDose, which has its
            // own finalizer that releases the item handle.
            return new ActivePrincipleDose(value);
        }
        #endregion

        #region Méthodes OVR
        public void Dispose() {
            // Releases the list at once. The base finalizer still runs later and calls release
            // with zero.
            ActivePrincipleDoseList_release(_pointer);
            _pointer = 0;
        }
        #endregion
    }
}
