/*
 * Presents a native list of interacting pairs as an AbstractDalverexList by handing the base the
 * list handle and the library's item, count and release functions, with GetInstance wrapping each
 * item handle in an InteractionCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class InteractionCoupleList : AbstractDalverexList<InteractionCouple>
    {
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCoupleList_getItem (int list, int index);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCoupleList_getCount (int list);
        [DllImport ("dorroro.dll")]
        internal static extern void InteractionCoupleList_release(int list);


        internal InteractionCoupleList(int pointer) :
            base(
                pointer,
                new GetItemDelegate(InteractionCoupleList_getItem),
                new GetCountDelegate (InteractionCoupleList_getCount),
                new ReleaseDelegate(InteractionCoupleList_release)
            )
        {
        }

        internal override InteractionCouple GetInstance(int value)
        {
            // A fresh wrapper per call, even for the same item handle.
            return new InteractionCouple(value);
        }

        public void Dispose ()
        {
            InteractionCoupleList_release(_pointer);
            // Later list calls pass 0 as the handle after this.
            _pointer = 0;
        }

    }

}
