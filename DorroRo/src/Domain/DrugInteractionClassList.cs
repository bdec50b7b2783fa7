/*
 * Binds the base list to the native DrugInteractionClassList functions. Item and enumeration wrap
 * each returned value in a new DrugInteractionClass.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DrugInteractionClassList : AbstractDalverexList<DrugInteractionClass>
    {
        [DllImport("dorroro.dll")]
        internal extern static int DrugInteractionClassList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal extern static int DrugInteractionClassList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal extern static void DrugInteractionClassList_release(int list);

        internal DrugInteractionClassList(int pointer):base(pointer, DrugInteractionClassList_getItem, DrugInteractionClassList_getCount, DrugInteractionClassList_release)
        {
        }

        internal override DrugInteractionClass GetInstance(int value)
        {
            return new DrugInteractionClass(value);
        }

        /// <summary>
        /// Frees the native list and sets the handle to 0, so any Count, Item or enumeration after
        /// this passes 0 to the native getters.
        /// </summary>
        public void Dispose()
        {
            DrugInteractionClassList_release(_pointer);
            _pointer = 0;
        }
    }
}
