using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// classe dalverex generique pour decrire la quantite d'une matiere.
	/// </summary>
	public class ActiveSubstanceInformation : DalverexBean
	{
        #region Methodes platform invoke
        ///<summary>
        /// Attribut permettant de connaitre l'unite de la concentration
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActiveSubstanceInformation_getConcentrationUnit(int instance);

        ///<summary>
        /// Attribut permettant de connaitre la valeur de la concentration
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern float ActiveSubstanceInformation_getConcentrationValue(int instance);

        ///<summary>
        /// Attribut permettant de connaitre la molecule
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActiveSubstanceInformation_getMolecule(int instance);

        ///<summary>
        /// Attribut permettant de connaitre la quantite
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern float ActiveSubstanceInformation_getQuantity(int instance);

        ///<summary>
        /// Attribut permettant de connaitre l'unite de la quantite
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActiveSubstanceInformation_getQuantityUnit(int instance);

        ///<summary>
        /// Destruction du Bean.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern void ActiveSubstanceInformation_release(int list);
        #endregion

        #region Constructeurs
        ///<summary>
        /// Constructeur de la classe.
        ///</summary>
        ///<param name="pointer">pointeur natif du bean.</param>
        internal ActiveSubstanceInformation(int pointer) : base(pointer) {}

        ///<summary>
        /// Destructeur de la classe.
        ///</summary>
        ~ActiveSubstanceInformation()
        {
            // The finalizer releases the handle, which is zero if Dispose already ran.
            ActiveSubstanceInformation_release(_pointer);
        }
        #endregion

        #region Méthodes OVR
        public void Dispose() {
            // The handle is zero afterwards; the getters do not check it.
            ActiveSubstanceInformation_release(_pointer);
            _pointer = 0;
        }
        #endregion

        #region Accesseurs
        ///<summary>
        /// Attribut permettant de connaitre l'unite de la concentration
        ///</summary>
        public PosologyUnit ConcentrationUnit
        {
            get
            {
                // A zero handle means no concentration unit, and the getter returns null.
                var cu = ActiveSubstanceInformation_getConcentrationUnit(_pointer);
                if (cu != 0)
                    return new PosologyUnit(cu);
                return null;
            }
        }

        ///<summary>
        /// Attribut permettant de connaitre la valeur de la concentration
        ///</summary>
        public float ConcentrationValue
        {
            get
            {
                // The value is read as a float, while ActivePrincipleDose uses a double.
                return ActiveSubstanceInformation_getConcentrationValue(_pointer);
            }
        }

        ///<summary>
        /// Attribut permettant de connaitre la molecule
        ///</summary>
        public Molecule Molecule
        {
            get
            {
                // A new Molecule wrapper is built on every read, or null when the handle is zero.
                var us = ActiveSubstanceInformation_getMolecule(_pointer);
                if (us != 0)
                    return new Molecule(us);
                return null;
            }
        }

        ///<summary>
        /// Attribut permettant de connaitre la quantite
        ///</summary>
        public float Quantity
        {
            get
            {
                return ActiveSubstanceInformation_getQuantity(_pointer);
            }
        }

        ///<summary>
        /// Attribut permettant de connaitre l'unite de la quantite
        ///</summary>
        public PosologyUnit QuantityUnit
        {
            get
            {
                // A zero handle means no quantity unit, and the getter returns null.
                var us = ActiveSubstanceInformation_getQuantityUnit(_pointer);
                if (us != 0)
                    return new PosologyUnit(us);

                return null;
            }
        }
        #endregion
    }
}
