using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Specifie la quantite de produit actif pour un frequence donnee.
	/// </summary>
	public class ActivePrincipleDose : DalverexBean
	{
        #region Methodes PlatformInvoke

        ///<summary>
        /// Attribut permettant de savoir quel est la frequence.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern PosologyFrequencyType ActivePrincipleDose_getType(int instance);

        ///<summary>
        /// Unite de mesure du produit actif.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern DoseUnit ActivePrincipleDose_getUnit(int instance);

        ///<summary>
        /// Valeur de la quantite de produit actif
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern double ActivePrincipleDose_getValue(int instance);


        /// <summary>
        /// Frees the native dose object; the finalizer and Dispose both call it.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern void ActivePrincipleDose_release(int list);

        #endregion

        /// <summary>
        /// The handle is taken without a check; callers build this object only from a non-zero
        /// handle.
        /// </summary>
        internal ActivePrincipleDose(int pointer) : base(pointer) { }

        /// <summary>
        /// Méthode destructrice de la classe.
        /// </summary>
        ~ActivePrincipleDose()
        {
            // The finalizer releases the handle even after Dispose, so release may also be called
            // with zero.
            ActivePrincipleDose_release(_pointer);
        }

        /// <summary>
        ///  Méthode qui libère les ressources de la classe.
        /// </summary>
        public void Dispose()
        {
            // Setting the handle to zero after release marks the object as disposed; the getters
            // do not check for it.
            ActivePrincipleDose_release(_pointer);
            _pointer = 0;
        }

        #region Accesseurs

        /// <summary>
        /// Attribut permettant de savoir quel est la frequence.
        /// </summary>
        public PosologyFrequencyType Type
        {
            get
            {
                // Each getter makes a native call on every read, and no value is cached.
                return ActivePrincipleDose_getType(_pointer);
            }
        }

        /// <summary>
        /// Unite de mesure du produit actif.
        /// </summary>
        public DoseUnit Unit
        {
            get
            {
                return ActivePrincipleDose_getUnit(_pointer);
            }
        }

        /// <summary>
        /// Valeur de la quantite de produit actif
        /// </summary>
        public double Value
        {
            get
            {
                return ActivePrincipleDose_getValue(_pointer);
            }
        }
        #endregion
    }
}
