using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdPosologyUnitList : AbstractDalverexList<UcdPosologyUnit>
    {
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_posology_unit_t*/int UcdPosologyUnitList_getItem(/*dalverex_get_ucd_posology_unit_list_t*/int list, /*dalverex_get_ucd_posology_unit_list_size_t*/int index);

        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_posology_unit_list_size_t*/int UcdPosologyUnitList_getCount(/*dalverex_get_ucd_posology_unit_list_t*/int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdPosologyUnitList_release(/*dalverex_get_ucd_posology_unit_list_t*/int list);

        internal UcdPosologyUnitList(/*dalverex_get_ucd_posology_unit_list_t*/int pointer) : base(
#if !WINDOWS_UWP
            pointer,
#endif
            UcdPosologyUnitList_getItem,
                        UcdPosologyUnitList_getCount,
                        UcdPosologyUnitList_release)
        {
        }

        internal override UcdPosologyUnit GetInstance(/*dalverex_get_ucd_posology_unit_t*/int value)
        {
            return new UcdPosologyUnit(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdPosologyUnitList_release(_pointer);
            _pointer = 0;
        }
    }
}
