using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Wrapper pour dalverex_get_ucd_posology_unit_t
    /// </summary>
    public class UcdPosologyUnit : DalverexBean
    {

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_dispensing_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdPosologyUnit_getDispensingUnit(/*dalverex_get_ucd_posology_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_posology_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdPosologyUnit_getPosologyUnit(/*dalverex_get_ucd_posology_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_ratio_of_posology_unit_over_dispensing_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdPosologyUnit_getRatioOfPosologyUnitOverDispensingUnit(/*dalverex_get_ucd_posology_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_ucd_item_quantity
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdPosologyUnit_getUcdItemQuantity(/*dalverex_get_ucd_posology_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_ucd_item_quantity_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdPosologyUnit_getUcdItemQuantityUnit(/*dalverex_get_ucd_posology_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_ucd_item_volume
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdPosologyUnit_getUcdItemVolume(/*dalverex_get_ucd_posology_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_get_ucd_item_volume_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdPosologyUnit_getUcdItemVolumeUnit(/*dalverex_get_ucd_posology_unit_t*/int instance);

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_unit_release
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static void UcdPosologyUnit_release(/*dalverex_get_ucd_posology_unit_t*/int list);


        /// <summary>
        ///	Constructeur interne a partir d'une instance dalverex_get_ucd_posology_unit_t C
        /// </summary>
        /// <param name="pointer">instance dalverex_get_ucd_posology_unit_t</param>
        internal UcdPosologyUnit(/*dalverex_get_ucd_posology_unit_t*/int pointer)
            : base(pointer)
        {
        }


        /// <summary>
        ///	Destructeur
        /// </summary>
        ~UcdPosologyUnit()
        {
            UcdPosologyUnit_release(_pointer);
        }


        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdPosologyUnit_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Unité de prise d'un médicament.
        /// </summary>
#if WINDOWS_UWP
        public PosologyUnit DispensingUnit
#else
		public PosologyUnit DispensingUnit
#endif
		{
            get
            {
                /*dalverex_get_posology_unit_t*/int p = UcdPosologyUnit_getDispensingUnit(_pointer);
                return p != 0 ? new PosologyUnit(p) : null;
            }
        }

        /// <summary>
        /// Unité d'unité de posologie.
        /// </summary>
#if WINDOWS_UWP
        public PosologyUnit PosologyUnit
#else
		public PosologyUnit PosologyUnit
#endif
		{
            get
            {
                /*dalverex_get_posology_unit_t*/int p = UcdPosologyUnit_getPosologyUnit(_pointer);
                return p != 0 ? new PosologyUnit(p) : null;
            }
        }

        /// <summary>
        /// Le ratio d'unité de posologie sur l'unité de dispensation 
        /// </summary>
#if WINDOWS_UWP
        public float RatioOfPosologyUnitOverDispensingUnit
#else
		public float RatioOfPosologyUnitOverDispensingUnit
#endif
		{
            get
            {
                return UcdPosologyUnit_getRatioOfPosologyUnitOverDispensingUnit(_pointer);
            }
        }

        /// <summary>
        /// Quantité de médicament obtenue après dilution ou reconstitution. Elle suit une unité de volume lorsque l'unité de dosage du médicament est solide ; elle suit une unité de masse ou de volume lorsque l'unité de dosage est liquide.
        /// </summary>
#if WINDOWS_UWP
        public float UcdItemQuantity
#else
		public float UcdItemQuantity
#endif
		{
            get
            {
                return UcdPosologyUnit_getUcdItemQuantity(_pointer);
            }
        }

        /// <summary>
        /// Unité de quantité du médicament. Elle éxprime soit un volume si l’unité de posologie du médicament est liquide soit un masse si l’unité de posologie du médicament est solide.
        /// </summary>
#if WINDOWS_UWP
        public PosologyUnit UcdItemQuantityUnit
#else
		public PosologyUnit UcdItemQuantityUnit
#endif
		{
            get
            {
                /*dalverex_get_posology_unit_t*/int p = UcdPosologyUnit_getUcdItemQuantityUnit(_pointer);
                return p != 0 ? new PosologyUnit(p) : null;
            }
        }

        /// <summary>
        /// Volume de liquide de reconstitution ou de dilution à ajouter pour obtenir le volume souhaité à injecter ou à perfuser.
        /// </summary>
#if WINDOWS_UWP
        public float UcdItemVolume
#else
		public float UcdItemVolume
#endif
		{
            get
            {
                return UcdPosologyUnit_getUcdItemVolume(_pointer);
            }
        }

        /// <summary>
        /// Unité de volume ne pouvant être que « ml » qui represente le mL
        /// </summary>
#if WINDOWS_UWP
        public PosologyUnit UcdItemVolumeUnit
#else
		public PosologyUnit UcdItemVolumeUnit
#endif
		{
            get
            {
                /*dalverex_get_posology_unit_t*/int p = UcdPosologyUnit_getUcdItemVolumeUnit(_pointer);
                return p != 0 ? new PosologyUnit(p) : null;
            }
        }
    }
}
