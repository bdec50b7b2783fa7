/*
 * Presents a native list of interaction results as an AbstractDalverexList, giving the base the
 * list handle and the library's item, count and release functions, with GetInstance wrapping each
 * item handle in an InteractionCommonNameGroupResult.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class InteractionCommonNameGroupResultList : AbstractDalverexList<InteractionCommonNameGroupResult>
    {
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResultList_getItem (int list, int index);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResultList_getCount (int list);
        [DllImport ("dorroro.dll")]
        internal static extern void InteractionCommonNameGroupResultList_release(int list);


        internal InteractionCommonNameGroupResultList(int pointer) :
            base(
                pointer,
                new GetItemDelegate(InteractionCommonNameGroupResultList_getItem),
                new GetCountDelegate (InteractionCommonNameGroupResultList_getCount),
                new ReleaseDelegate(InteractionCommonNameGroupResultList_release)
            )
        {
        }

        internal override InteractionCommonNameGroupResult GetInstance(int value)
        {
            // A new result wrapper is made on every call, even for the same item handle.
            return new InteractionCommonNameGroupResult(value);
        }

        public void Dispose ()
        {
            InteractionCommonNameGroupResultList_release(_pointer);
            // Zeroing the handle makes later list calls pass 0 to the library.
            _pointer = 0;
        }

    }

}
