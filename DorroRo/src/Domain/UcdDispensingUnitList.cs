using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdDispensingUnitList : AbstractDalverexList<UcdDispensingUnit>
    {
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_dispensing_unit_t*/int UcdDispensingUnitList_getItem(/*dalverex_get_ucd_dispensing_unit_list_t*/int list, /*dalverex_get_ucd_dispensing_unit_list_size_t*/int index);

        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_dispensing_unit_list_size_t*/int UcdDispensingUnitList_getCount(/*dalverex_get_ucd_dispensing_unit_list_t*/int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdDispensingUnitList_release(/*dalverex_get_ucd_dispensing_unit_list_t*/int list);

        internal UcdDispensingUnitList(/*dalverex_get_ucd_dispensing_unit_list_t*/int pointer) : base(
#if !WINDOWS_UWP
            pointer,
#endif
            UcdDispensingUnitList_getItem,
                        UcdDispensingUnitList_getCount,
                        UcdDispensingUnitList_release)
        {
        }

        internal override UcdDispensingUnit GetInstance(/*dalverex_get_ucd_dispensing_unit_t*/int value)
        {
            return new UcdDispensingUnit(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdDispensingUnitList_release(_pointer);
            _pointer = 0;
        }
    }
}
