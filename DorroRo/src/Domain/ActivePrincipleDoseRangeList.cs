using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    ///<summary>
    /// Liste des intervalles de valeurs pour les doses.
    ///</summary>
	public class ActivePrincipleDoseRangeList : AbstractDalverexList<ActivePrincipleDoseRange>
	{
        #region Methodes platform invoke

        ///<summary>
        /// Récupération d'un élément de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
		internal static extern int ActivePrincipleDoseRangeList_getItem(int list, int index);
		
        ///<summary>
        /// Récupération du nombre d'éléments de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoseRangeList_getCount(int list);
		
        ///<summary>
        /// Libération de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
		internal static extern void ActivePrincipleDoseRangeList_release(int list);
		

        #endregion
	
        #region Constructeurs
        ///<summary>
        /// Constructeur de la classe.
        ///</summary>
        ///<param name="pointer">pointeur natif de la liste.</param>
        internal ActivePrincipleDoseRangeList(int pointer) : base (pointer, ActivePrincipleDoseRangeList_getItem, ActivePrincipleDoseRangeList_getCount, ActivePrincipleDoseRangeList_release) { }

        ///<summary>
        /// Méthode qui converti le pointer en instance de ActivePrincipleDoseRange
        ///</summary>
        ///<param name="value">pointeur natif de l'élément.</param>
		internal override ActivePrincipleDoseRange GetInstance(int value)
		{
			// Each index access gives a new wrapper that owns its own item handle.
			return new ActivePrincipleDoseRange(value);
		}
        #endregion

        #region Méthodes OVR
        public void Dispose() {
            // The handle is set to zero after release; the base finalizer later calls release
            // again with that zero.
            ActivePrincipleDoseRangeList_release(_pointer);
            _pointer = 0;
        }
        #endregion
    }
}
