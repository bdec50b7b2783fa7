using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Wrapper pour dalverex_get_ucd_dispensing_unit_t
    /// </summary>
    public class UcdDispensingUnit : DalverexBean
    {

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_get_dispensing_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdDispensingUnit_getDispensingUnit(/*dalverex_get_ucd_dispensing_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_get_posology_units
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ratio_posology_unit_list_t*/int UcdDispensingUnit_getPosologyUnits(/*dalverex_get_ucd_dispensing_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_get_ucd_item_quantity
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdDispensingUnit_getUcdItemQuantity(/*dalverex_get_ucd_dispensing_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_get_ucd_item_quantity_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdDispensingUnit_getUcdItemQuantityUnit(/*dalverex_get_ucd_dispensing_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_get_ucd_item_volume
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdDispensingUnit_getUcdItemVolume(/*dalverex_get_ucd_dispensing_unit_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_get_ucd_item_volume_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_posology_unit_t*/int UcdDispensingUnit_getUcdItemVolumeUnit(/*dalverex_get_ucd_dispensing_unit_t*/int instance);

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_dispensing_unit_release
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static void UcdDispensingUnit_release(/*dalverex_get_ucd_dispensing_unit_t*/int list);


        /// <summary>
        ///	Constructeur interne a partir d'une instance dalverex_get_ucd_dispensing_unit_t C
        /// </summary>
        /// <param name="pointer">instance dalverex_get_ucd_dispensing_unit_t</param>
        internal UcdDispensingUnit(/*dalverex_get_ucd_dispensing_unit_t*/int pointer)
            : base(pointer)
        {
        }


        /// <summary>
        ///	Destructeur
        /// </summary>
        ~UcdDispensingUnit()
        {
            UcdDispensingUnit_release(_pointer);
        }


        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdDispensingUnit_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Unite de prise de medicament
        /// </summary>
#if WINDOWS_UWP
        public PosologyUnit DispensingUnit
#else
		public PosologyUnit DispensingUnit
#endif
		{
            get
            {
                /*dalverex_get_posology_unit_t*/int p = UcdDispensingUnit_getDispensingUnit(_pointer);
                return p != 0 ? new PosologyUnit(p) : null;
            }
        }

        /// <summary>
        /// Unites de posologie
        /// </summary>
#if WINDOWS_UWP
        public RatioPosologyUnitList PosologyUnits
#else
		public RatioPosologyUnitList PosologyUnits
#endif
		{
            get
            {
                return new RatioPosologyUnitList(UcdDispensingUnit_getPosologyUnits(_pointer));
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
                return UcdDispensingUnit_getUcdItemQuantity(_pointer);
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
                /*dalverex_get_posology_unit_t*/int p = UcdDispensingUnit_getUcdItemQuantityUnit(_pointer);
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
                return UcdDispensingUnit_getUcdItemVolume(_pointer);
            }
        }

        /// <summary>
        /// Unité de volume
        /// </summary>
#if WINDOWS_UWP
        public PosologyUnit UcdItemVolumeUnit
#else
		public PosologyUnit UcdItemVolumeUnit
#endif
		{
            get
            {
                /*dalverex_get_posology_unit_t*/int p = UcdDispensingUnit_getUcdItemVolumeUnit(_pointer);
                return p != 0 ? new PosologyUnit(p) : null;
            }
        }
    }
}
