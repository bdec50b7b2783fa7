using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdPosologyUnitsAndItemsConcentrationsList : AbstractDalverexList<UcdPosologyUnitsAndItemsConcentrations>
    {
        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int UcdPosologyUnitsAndItemsConcentrationsList_getItem(/*dalverex_get_ucd_posology_units_and_items_concentrations_list_t*/int list, /*dalverex_get_ucd_posology_units_and_items_concentrations_list_size_t*/int index);

        [DllImport("dorroro.dll")]
        internal extern static /*dalverex_get_ucd_posology_units_and_items_concentrations_list_size_t*/int UcdPosologyUnitsAndItemsConcentrationsList_getCount(/*dalverex_get_ucd_posology_units_and_items_concentrations_list_t*/int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdPosologyUnitsAndItemsConcentrationsList_release(/*dalverex_get_ucd_posology_units_and_items_concentrations_list_t*/int list);

        internal UcdPosologyUnitsAndItemsConcentrationsList(/*dalverex_get_ucd_posology_units_and_items_concentrations_list_t*/int pointer) : base(
#if !WINDOWS_UWP
            pointer,
#endif
            UcdPosologyUnitsAndItemsConcentrationsList_getItem,
                        UcdPosologyUnitsAndItemsConcentrationsList_getCount,
                        UcdPosologyUnitsAndItemsConcentrationsList_release)
        {
        }

        internal override UcdPosologyUnitsAndItemsConcentrations GetInstance(/*dalverex_get_ucd_posology_units_and_items_concentrations_t*/int value)
        {
            return new UcdPosologyUnitsAndItemsConcentrations(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdPosologyUnitsAndItemsConcentrationsList_release(_pointer);
            _pointer = 0;
        }
    }
}
