using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Wrapper pour dalverex_get_ucd_item_t
    /// </summary>
    public class UcdItem : DalverexBean
    {

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_item_get_active_substance_informations
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_active_substance_information_list_t*/int UcdItem_getActiveSubstanceInformations(/*dalverex_get_ucd_item_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_item_get_full_name
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdItem_getFullName(/*dalverex_get_ucd_item_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_item_get_id
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_ucd_item_id_t*/int UcdItem_getId(/*dalverex_get_ucd_item_t*/int instance);
        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_item_get_name
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static /*const char **/IntPtr UcdItem_getName(/*dalverex_get_ucd_item_t*/int instance);

        /// <summary>
        /// Appel C dorroro pour dalverex_get_ucd_item_release
        /// </summary>
        /// <param name="instance">instance de l'objet C</param>
        [DllImport("dorroro.dll")]
        internal extern static void UcdItem_release(/*dalverex_get_ucd_item_t*/int list);


        /// <summary>
        ///	Constructeur interne a partir d'une instance dalverex_get_ucd_item_t C
        /// </summary>
        /// <param name="pointer">instance dalverex_get_ucd_item_t</param>
        internal UcdItem(/*dalverex_get_ucd_item_t*/int pointer)
            : base(pointer)
        {
        }


        /// <summary>
        ///	Destructeur
        /// </summary>
        ~UcdItem()
        {
            UcdItem_release(_pointer);
        }


        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdItem_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Liste des principes actifs et leur concentration d'un déconditionnement.
        /// </summary>
#if WINDOWS_UWP
        public ActiveSubstanceInformationList ActiveSubstanceInformations
#else
		public ActiveSubstanceInformationList ActiveSubstanceInformations
#endif
		{
            get
            {
                return new ActiveSubstanceInformationList(UcdItem_getActiveSubstanceInformations(_pointer));
            }
        }

        /// <summary>
        /// Nom complet de la principe actif et de sa concentration dans le déconditionnement.
        /// </summary>
#if WINDOWS_UWP
        public string FullName
#else
		public string FullName
#endif
		{
            get
            {
                return Marshal.PtrToStringAnsi(UcdItem_getFullName(_pointer));
            }
        }

        /// <summary>
        /// Identifiant du principe actif.
        /// </summary>
#if WINDOWS_UWP
        public int Id
#else
		public int Id
#endif
		{
            get
            {
                return UcdItem_getId(_pointer);
            }
        }

        /// <summary>
        /// Nom du principe actif.
        /// </summary>
#if WINDOWS_UWP
        public string Name
#else
		public string Name
#endif
		{
            get
            {
                return Marshal.PtrToStringAnsi(UcdItem_getName(_pointer));
            }
        }
    }
}
