using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdItemList : AbstractDalverexList<UcdItem>
    {
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_item_t*/int UcdItemList_getItem(/*dalverex_get_ucd_item_list_t*/int list, /*dalverex_get_ucd_item_list_size_t*/int index);

        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_item_list_size_t*/int UcdItemList_getCount(/*dalverex_get_ucd_item_list_t*/int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdItemList_release(/*dalverex_get_ucd_item_list_t*/int list);

        internal UcdItemList(/*dalverex_get_ucd_item_list_t*/int pointer) : base(
#if !WINDOWS_UWP
            pointer,
#endif
            UcdItemList_getItem,
                        UcdItemList_getCount,
                        UcdItemList_release)
        {
        }

        internal override UcdItem GetInstance(/*dalverex_get_ucd_item_t*/int value)
        {
            return new UcdItem(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdItemList_release(_pointer);
            _pointer = 0;
        }
    }
}
