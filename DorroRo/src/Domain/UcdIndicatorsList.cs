using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdIndicatorsList : AbstractDalverexList<UcdIndicators>
    {
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_indicators_t*/int UcdIndicatorsList_getItem(/*dalverex_get_ucd_indicators_list_t*/int list, /*dalverex_get_indicators_list_size_t*/int index);

        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_indicators_list_size_t*/int UcdIndicatorsList_getCount(/*dalverex_get_ucd_indicators_list_t*/int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdIndicatorsList_release(/*dalverex_get_ucd_indicators_list_t*/int list);

        internal UcdIndicatorsList(/*dalverex_get_ucd_indicators_list_t*/int pointer) : base(
#if !WINDOWS_UWP
            pointer,
#endif
            UcdIndicatorsList_getItem,
                        UcdIndicatorsList_getCount,
                        UcdIndicatorsList_release)
        {
        }

        internal override UcdIndicators GetInstance(/*dalverex_get_ucd_indicators_t*/int value)
        {
            return new UcdIndicators(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdIndicatorsList_release(_pointer);
            _pointer = 0;
        }
    }
}
