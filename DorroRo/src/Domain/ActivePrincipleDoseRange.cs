using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    ///<summary>
    /// Bean permettant de decrire un intervalle de valeurs pour les doses.
    ///</summary>
	public class ActivePrincipleDoseRange : DalverexBean
	{

        /// <summary>
        /// Builds the range from a handle; Max and Min read the bounds from it lazily.
        /// </summary>
        internal ActivePrincipleDoseRange(int pointer) : base(pointer) { }

        #region Methodes platform invoke

        ///<summary>
        /// Borne haute de l'intervalle.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoseRange_getMax(int instance);

        ///<summary>
        /// Borne basse de l'intervalle.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoseRange_getMin(int instance);

        ///<summary>
        /// Destruction de l'intervalle.
        ///</summary> 
        [DllImport("dorroro.dll")]
        internal static extern void ActivePrincipleDoseRange_release(int list);
        #endregion

        ///<summary>
        /// Methode destructrice de la classe.
        ///</summary>
        ~ActivePrincipleDoseRange()
        {
            // Releases the range handle, which is zero if Dispose already ran.
            ActivePrincipleDoseRange_release(_pointer);
        }

        ///<summary>
        /// Destruction de l'intervalle.
        ///</summary>
        public void Dispose()
        {
            // After this the Max and Min getters pass zero to the native side.
            ActivePrincipleDoseRange_release(_pointer);
            _pointer = 0;
        }

        #region Accesseurs
        ///<summary>
        /// Borne haute de l'intervalle.
        ///</summary>
        public ActivePrincipleDose Max
        {
            get
            {
                // A zero handle means the bound is absent, and the getter returns null.
                var us = ActivePrincipleDoseRange_getMax(_pointer);
                // Each read builds a new ActivePrincipleDose, and each has its own finalizer that
                // releases that handle.
                if (us != 0)
                    return new ActivePrincipleDose(us);
                return null;
            }
        }

        ///<summary>
        /// Borne basse de l'intervalle.
        ///</summary>
        public ActivePrincipleDose Min
        {
            get
            {
                // A lower bound that is absent is returned as null, in the same way as Max.
                var us = ActivePrincipleDoseRange_getMin(_pointer);
                if (us != 0)
                    return new ActivePrincipleDose(us);
                return null;
            }
        }
        #endregion
    }
}
