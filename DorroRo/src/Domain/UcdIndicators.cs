using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Wrapper pour dalverex_get_ucd_indicators_t
    /// </summary>
    public class UcdIndicators : DalverexBean
    {

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_code13
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdIndicators_getCode13(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_code
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdIndicators_getCode(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_ghs_price
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdIndicators_getGhsPrice(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_id
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_ucd_indicators_id_t*/int UcdIndicators_getId(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_indicators
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_indicator_list_t*/int UcdIndicators_getIndicators(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_market_status
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_market_status_t*/MarketStatus UcdIndicators_getMarketStatus(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_name
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdIndicators_getName(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_get_retrocession_price
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static float UcdIndicators_getRetrocessionPrice(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_is_ghs
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static Char UcdIndicators_isGhs(/*dalverex_get_ucd_indicators_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_is_retrocession
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static Char UcdIndicators_isRetrocession(/*dalverex_get_ucd_indicators_t*/int instance);

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_indicators_release
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static void UcdIndicators_release(/*dalverex_get_ucd_indicators_t*/int list);


        /// <summary>
        ///	Constructeur interne a partir d'une instance dalverex_get_ucd_indicators_t C
        /// </summary>
        /// <param name="pointer">instance dalverex_get_ucd_indicators_t</param>
        internal UcdIndicators(/*dalverex_get_ucd_indicators_t*/int pointer)
            : base(pointer)
        {
        }


        /// <summary>
        ///	Destructeur
        /// </summary>
        ~UcdIndicators()
        {
            UcdIndicators_release(_pointer);
        }


        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdIndicators_release(_pointer);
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
                return Marshal.PtrToStringAnsi(UcdIndicators_getCode13(_pointer));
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
                return Marshal.PtrToStringAnsi(UcdIndicators_getCode(_pointer));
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
                return UcdIndicators_getGhsPrice(_pointer);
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
                return UcdIndicators_getId(_pointer);
            }
        }

        /// <summary>
        /// Liste des indicateurs associé à un déconditionnement
        /// </summary>
#if WINDOWS_UWP
        public IndicatorList Indicators
#else
		public IndicatorList Indicators
#endif
		{
            get
            {
                return new IndicatorList(UcdIndicators_getIndicators(_pointer));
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
                return UcdIndicators_getMarketStatus(_pointer);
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
                return Marshal.PtrToStringAnsi(UcdIndicators_getName(_pointer));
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
                return UcdIndicators_getRetrocessionPrice(_pointer);
            }
        }

        /// <summary>
        /// Voir dalverex_get_ucd_indicators_get_retrocession_price pour la definition de retrocession
        /// </summary>
#if WINDOWS_UWP
        public bool Ghs
#else
		public bool Ghs
#endif
		{
            get
            {
                return UcdIndicators_isGhs(_pointer) != 0;
            }
        }

        /// <summary>
        /// La rétrocession des médicaments se fait en pharmacie d’officine. C’est lors de la sortie des médicaments que les pharmacies signalent leur prix de rétrocession éventuel à Dalverex. (voir aussi dalverex_get_indicator_get_type)
        /// </summary>
#if WINDOWS_UWP
        public bool Retrocession
#else
		public bool Retrocession
#endif
		{
            get
            {
                return UcdIndicators_isRetrocession(_pointer) != 0;
            }
        }
    }
}
