using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdFullList : AbstractDalverexList<UcdFull>
    {
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_full_t*/int UcdFullList_getItem(/*dalverex_get_ucd_full_list_t*/int list, /*dalverex_get_ucd_full_list_size_t*/int index);

        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_full_list_size_t*/int UcdFullList_getCount(/*dalverex_get_ucd_full_list_t*/int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdFullList_release(/*dalverex_get_ucd_full_list_t*/int list);

        internal UcdFullList(/*dalverex_get_ucd_full_list_t*/int pointer) : base(
#if !WINDOWS_UWP
            pointer,
#endif
            UcdFullList_getItem,
                        UcdFullList_getCount,
                        UcdFullList_release)
        {
        }

        internal override UcdFull GetInstance(/*dalverex_get_ucd_full_t*/int value)
        {
            return new UcdFull(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdFullList_release(_pointer);
            _pointer = 0;
        }
    }
}
