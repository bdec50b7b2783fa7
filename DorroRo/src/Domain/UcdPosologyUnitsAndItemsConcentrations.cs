using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Wrapper pour dalverex_get_ucd_posology_units_and_items_concentrations_t
    /// </summary>
    public class UcdPosologyUnitsAndItemsConcentrations : DalverexBean
    {

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_code13
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdPosologyUnitsAndItemsConcentrations_getCode13(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_code
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdPosologyUnitsAndItemsConcentrations_getCode(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_ghs_effective_date
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static long UcdPosologyUnitsAndItemsConcentrations_getGhsEffectiveDate(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_ghs_price
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdPosologyUnitsAndItemsConcentrations_getGhsPrice(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_id
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_ucd_id_t*/int UcdPosologyUnitsAndItemsConcentrations_getId(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_market_status
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_market_status_t*/MarketStatus UcdPosologyUnitsAndItemsConcentrations_getMarketStatus(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_name
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdPosologyUnitsAndItemsConcentrations_getName(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_retrocession_effective_date
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static long UcdPosologyUnitsAndItemsConcentrations_getRetrocessionEffectiveDate(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_retrocession_price
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdPosologyUnitsAndItemsConcentrations_getRetrocessionPrice(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_ucd_items
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_item_list_t*/int UcdPosologyUnitsAndItemsConcentrations_getUcdItems(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_get_ucd_posology_units
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_posology_unit_list_t*/int UcdPosologyUnitsAndItemsConcentrations_getUcdPosologyUnits(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_is_ghs
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static Char UcdPosologyUnitsAndItemsConcentrations_isGhs(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_is_retrocession
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static Char UcdPosologyUnitsAndItemsConcentrations_isRetrocession(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int instance);

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_posology_units_and_items_concentrations_release
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static void UcdPosologyUnitsAndItemsConcentrations_release(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int list);


        /// <summary>
        ///	Constructeur interne a partir d'une instance dalverex_get_ucd_posology_units_and_items_concentrations_t C
        /// </summary>
        /// <param name="pointer">instance dalverex_get_ucd_posology_units_and_items_concentrations_t</param>
        internal UcdPosologyUnitsAndItemsConcentrations(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int pointer)
            : base(pointer)
        {
        }


        /// <summary>
        ///	Destructeur
        /// </summary>
        ~UcdPosologyUnitsAndItemsConcentrations()
        {
            UcdPosologyUnitsAndItemsConcentrations_release(_pointer);
        }


        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdPosologyUnitsAndItemsConcentrations_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Code prix CIP 13. Exemple : 3400930056580. le type unsigned long long int* et non char*
        /// </summary>
#if WINDOWS_UWP
        public string Code13
#else
		public string Code13
#endif
		{
            get
            {
                return Marshal.PtrToStringAnsi(UcdPosologyUnitsAndItemsConcentrations_getCode13(_pointer));
            }
        }

        /// <summary>
        /// Code prix CIP 7 (aussi appelé CIP). Exemple : 3400930056580.
        /// </summary>
#if WINDOWS_UWP
        public string Code
#else
		public string Code
#endif
		{
            get
            {
                return Marshal.PtrToStringAnsi(UcdPosologyUnitsAndItemsConcentrations_getCode(_pointer));
            }
        }

        /// <summary>
        /// La date d'application des prix remboursements.
        /// </summary>
#if WINDOWS_UWP
        public DateTime GhsEffectiveDate
#else
		public DateTime GhsEffectiveDate
#endif
		{
            get
            {
                long p = UcdPosologyUnitsAndItemsConcentrations_getGhsEffectiveDate(_pointer);
                return p != 0 ? new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(p) : new DateTime();
            }
        }

        /// <summary>
        /// Prix de remboursement en € (Prix établissements en cas de concurrence).
        /// </summary>
#if WINDOWS_UWP
        public float GhsPrice
#else
		public float GhsPrice
#endif
		{
            get
            {
                return UcdPosologyUnitsAndItemsConcentrations_getGhsPrice(_pointer);
            }
        }

        /// <summary>
        /// Identifiant du conditionnement
        /// </summary>
#if WINDOWS_UWP
        public int Id
#else
		public int Id
#endif
		{
            get
            {
                return UcdPosologyUnitsAndItemsConcentrations_getId(_pointer);
            }
        }

        /// <summary>
        /// Status de commercialisation d’un déconditionnement.
        /// </summary>
#if WINDOWS_UWP
        public MarketStatus MarketStatus
#else
		public MarketStatus MarketStatus
#endif
		{
            get
            {
                return UcdPosologyUnitsAndItemsConcentrations_getMarketStatus(_pointer);
            }
        }

        /// <summary>
        /// Le nom du conditionnement
        /// </summary>
#if WINDOWS_UWP
        public string Name
#else
		public string Name
#endif
		{
            get
            {
                return Marshal.PtrToStringAnsi(UcdPosologyUnitsAndItemsConcentrations_getName(_pointer));
            }
        }

        /// <summary>
        /// La date d'application des prix retrocessions.
        /// </summary>
#if WINDOWS_UWP
        public DateTime RetrocessionEffectiveDate
#else
		public DateTime RetrocessionEffectiveDate
#endif
		{
            get
            {
                long p = UcdPosologyUnitsAndItemsConcentrations_getRetrocessionEffectiveDate(_pointer);
                return p != 0 ? new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(p) : new DateTime();
            }
        }

        /// <summary>
        /// Prix de rétrocession en € (Prix établissements en cas de concurrence).
        /// </summary>
#if WINDOWS_UWP
        public float RetrocessionPrice
#else
		public float RetrocessionPrice
#endif
		{
            get
            {
                return UcdPosologyUnitsAndItemsConcentrations_getRetrocessionPrice(_pointer);
            }
        }

        /// <summary>
        /// La liste des principes actifs et leurs concentrations dans un déconditionnement.
        /// </summary>
#if WINDOWS_UWP
        public UcdItemList UcdItems
#else
		public UcdItemList UcdItems
#endif
		{
            get
            {
                return new UcdItemList(UcdPosologyUnitsAndItemsConcentrations_getUcdItems(_pointer));
            }
        }

        /// <summary>
        /// La liste des forme posologiques d'un déconditionnement.
        /// </summary>
#if WINDOWS_UWP
        public UcdPosologyUnitList UcdPosologyUnits
#else
		public UcdPosologyUnitList UcdPosologyUnits
#endif
		{
            get
            {
                return new UcdPosologyUnitList(UcdPosologyUnitsAndItemsConcentrations_getUcdPosologyUnits(_pointer));
            }
        }

        /// <summary>
        /// Voir dalverex_get_ucd_posology_units_and_items_concentrations_get_retrocession_price pour la definition de retrocession
        /// </summary>
#if WINDOWS_UWP
        public bool Ghs
#else
		public bool Ghs
#endif
		{
            get
            {
                return UcdPosologyUnitsAndItemsConcentrations_isGhs(_pointer) != 0;
            }
        }

        /// <summary>
        /// La rétrocession des médicaments se fait en pharmacie d’officine. C’est lors de la sortie des médicaments que les pharmacies signalent leur prix de rétrocession éventuel à Dalverex. (voir aussi dalverex_get_ucd_posology_units_and_items_concentrations_get_ghs_price)
        /// </summary>
#if WINDOWS_UWP
        public bool Retrocession
#else
		public bool Retrocession
#endif
		{
            get
            {
                return UcdPosologyUnitsAndItemsConcentrations_isRetrocession(_pointer) != 0;
            }
        }
    }
}
