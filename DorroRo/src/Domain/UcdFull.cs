using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Wrapper pour dalverex_get_ucd_full_t
    /// </summary>
    public class UcdFull : DalverexBean
    {

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_atcs
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_atc_list_t*/int UcdFull_getAtcs(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_company_agg
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_company_agg_t*/int UcdFull_getCompanyAgg(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_drugs
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_drugs_t*/int UcdFull_getDrugs(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_galenic
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_galenic_t*/int UcdFull_getGalenic(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_indications
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_indication_list_t*/int UcdFull_getIndications(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_indications_no_a_m_m
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_typed_indication_list_t*/int UcdFull_getIndicationsNoAMM(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_indicators
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_indicator_list_t*/int UcdFull_getIndicators(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_ucd
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_t*/int UcdFull_getUcd(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_ucd_dispensing_unit
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_dispensing_unit_t*/int UcdFull_getUcdDispensingUnit(/*dalverex_get_ucd_full_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_get_ucd_items
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_item_list_t*/int UcdFull_getUcdItems(/*dalverex_get_ucd_full_t*/int instance);

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_full_release
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static void UcdFull_release(/*dalverex_get_ucd_full_t*/int list);


        /// <summary>
        ///	Constructeur interne a partir d'une instance dalverex_get_ucd_full_t C
        /// </summary>
        /// <param name="pointer">instance dalverex_get_ucd_full_t</param>
        internal UcdFull(/*dalverex_get_ucd_full_t*/int pointer)
            : base(pointer)
        {
        }


        /// <summary>
        ///	Destructeur
        /// </summary>
        ~UcdFull()
        {
            UcdFull_release(_pointer);
        }


        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdFull_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Liste des ATC associés
        /// </summary>
#if WINDOWS_UWP
        public AtcList Atcs
#else
		public AtcList Atcs
#endif
		{
            get
            {
                return new AtcList(UcdFull_getAtcs(_pointer));
            }
        }

        /// <summary>
        /// Des informations sur Companies présente dans le déconditionnement Ucd.
        /// </summary>
#if WINDOWS_UWP
        public CompanyAgg CompanyAgg
#else
		public CompanyAgg CompanyAgg
#endif
		{
            get
            {
                /*dalverex_get_company_agg_t*/int p = UcdFull_getCompanyAgg(_pointer);
                return p != 0 ? new CompanyAgg(p) : null;
            }
        }

        /// <summary>
        /// Des informations de drugs présente dans le déconditionnement Ucd.
        /// </summary>
#if WINDOWS_UWP
        public Drugs Drugs
#else
		public Drugs Drugs
#endif
		{
            get
            {
                /*dalverex_get_drugs_t*/int p = UcdFull_getDrugs(_pointer);
                return p != 0 ? new Drugs(p) : null;
            }
        }

        /// <summary>
        /// Forme galénique d'un conditionnement. Exemple de formes galéniques : Cachet 400 mg, Comprimé orodispersible.
        /// </summary>
#if WINDOWS_UWP
        public Galenic Galenic
#else
		public Galenic Galenic
#endif
		{
            get
            {
                /*dalverex_get_galenic_t*/int p = UcdFull_getGalenic(_pointer);
                return p != 0 ? new Galenic(p) : null;
            }
        }

        /// <summary>
        /// Liste des indications
        /// </summary>
#if WINDOWS_UWP
        public IndicationList Indications
#else
		public IndicationList Indications
#endif
		{
            get
            {
                return new IndicationList(UcdFull_getIndications(_pointer));
            }
        }

        /// <summary>
        /// Liste des indications hors-AMM
        /// </summary>
#if WINDOWS_UWP
        public TypedIndicationList IndicationsNoAMM
#else
		public TypedIndicationList IndicationsNoAMM
#endif
		{
            get
            {
                return new TypedIndicationList(UcdFull_getIndicationsNoAMM(_pointer));
            }
        }

        /// <summary>
        /// Des informations d'indicators présente dans le déconditionnement Ucd.
        /// </summary>
#if WINDOWS_UWP
        public IndicatorList Indicators
#else
		public IndicatorList Indicators
#endif
		{
            get
            {
                return new IndicatorList(UcdFull_getIndicators(_pointer));
            }
        }

        /// <summary>
        /// Des informations sur le déconditionnement laboratoire (ou boite) tels que nom produit, cip, etc.
        /// </summary>
#if WINDOWS_UWP
        public Ucd Ucd
#else
		public Ucd Ucd
#endif
		{
            get
            {
                /*dalverex_get_ucd_t*/int p = UcdFull_getUcd(_pointer);
                return p != 0 ? new Ucd(p) : null;
            }
        }

        /// <summary>
        /// Informations de dispensation contenant des informations de posologie
        /// </summary>
#if WINDOWS_UWP
        public UcdDispensingUnit UcdDispensingUnit
#else
		public UcdDispensingUnit UcdDispensingUnit
#endif
		{
            get
            {
                /*dalverex_get_ucd_dispensing_unit_t*/int p = UcdFull_getUcdDispensingUnit(_pointer);
                return p != 0 ? new UcdDispensingUnit(p) : null;
            }
        }

        /// <summary>
        /// La liste des principes actifs et leur concentrations dans un déconditionnement.
        /// </summary>
#if WINDOWS_UWP
        public UcdItemList UcdItems
#else
		public UcdItemList UcdItems
#endif
		{
            get
            {
                return new UcdItemList(UcdFull_getUcdItems(_pointer));
            }
        }
    }
}
