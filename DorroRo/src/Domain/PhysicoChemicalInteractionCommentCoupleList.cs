/*
 * Wraps a native list of comment couples, as returned by the service's comment searches. The base
 * class is given the native item, count and release functions, and GetInstance wraps each raw item
 * handle in a PhysicoChemicalInteractionCommentCouple.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PhysicoChemicalInteractionCommentCoupleList : AbstractDalverexList<PhysicoChemicalInteractionCommentCouple>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PhysicoChemicalInteractionCommentCoupleList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PhysicoChemicalInteractionCommentCoupleList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PhysicoChemicalInteractionCommentCoupleList_release(int list);

         internal PhysicoChemicalInteractionCommentCoupleList(int pointer) : base(pointer, PhysicoChemicalInteractionCommentCoupleList_getItem, PhysicoChemicalInteractionCommentCoupleList_getCount, PhysicoChemicalInteractionCommentCoupleList_release) {}

        internal override PhysicoChemicalInteractionCommentCouple GetInstance(int value)
        {
            return new PhysicoChemicalInteractionCommentCouple(value);
        }

        public void Dispose()
        {
            // Frees the list handle and sets it to 0; couple wrappers already made still release
            // their own handles when they are finalized.
            PhysicoChemicalInteractionCommentCoupleList_release(_pointer);
            _pointer = 0;
        }
    }
}
