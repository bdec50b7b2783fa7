/*
 * Wraps a native list of physico-chemical interactions, as returned by the name and product
 * searches. The base class receives the native item, count and release functions, and GetInstance
 * wraps item handles.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PhysicoChemicalInteractionList : AbstractDalverexList<PhysicoChemicalInteraction>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PhysicoChemicalInteractionList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PhysicoChemicalInteractionList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PhysicoChemicalInteractionList_release(int list);

         internal PhysicoChemicalInteractionList(int pointer) : base(pointer, PhysicoChemicalInteractionList_getItem, PhysicoChemicalInteractionList_getCount, PhysicoChemicalInteractionList_release) {}

        internal override PhysicoChemicalInteraction GetInstance(int value)
        {
            // Each call gives a new wrapper whose finalizer releases the handle it was given.
            return new PhysicoChemicalInteraction(value);
        }

        public void Dispose()
        {
            PhysicoChemicalInteractionList_release(_pointer);
            _pointer = 0;
        }
    }
}
