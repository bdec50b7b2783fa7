using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    ///<summary>
    /// Liste dalverex des posologies par principe actif.
    ///</summary>
    public class ActivePrincipleDosesList : AbstractDalverexList<ActivePrincipleDoses>
    {
        #region Methodes platform invoke

        ///<summary>
        /// Récupération d'un élément de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
		internal static extern int ActivePrincipleDosesList_getItem(int list, int index);
		
        ///<summary>
        /// Récupération du nombre d'éléments de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDosesList_getCount(int list);
		
        ///<summary>
        /// Libération de la liste.
        ///</summary>
        [DllImport("dorroro.dll")]
		internal static extern void ActivePrincipleDosesList_release(int list);
		

        #endregion
	
        #region Constructeurs
        ///<summary>
        /// Constructeur de la classe.
        ///</summary>
        ///<param name="pointer">pointeur natif de la liste.</param>
        internal ActivePrincipleDosesList(int pointer) : base (pointer, ActivePrincipleDosesList_getItem, ActivePrincipleDosesList_getCount, ActivePrincipleDosesList_release) { }

        ///<summary>
        /// Méthode qui converti le pointer en instance de ActivePrincipleDoses
        ///</summary>
        ///<param name="value">pointeur natif de l'élément.</param>
		internal override ActivePrincipleDoses GetInstance(int value)
		{
			// Each index access builds a new ActivePrincipleDoses, which releases its own handle
			// when finalized.
			return new ActivePrincipleDoses(value);
		}
        #endregion

        #region Méthodes OVR
        public void Dispose() {
            // Sets the handle to zero after release, as in the other lists.
            ActivePrincipleDosesList_release(_pointer);
            _pointer = 0;
        }
        #endregion
    }
}
