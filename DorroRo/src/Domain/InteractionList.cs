/*
 * Presents a native list of interactions as an AbstractDalverexList, giving the base the list
 * handle and the library's item, count and release functions, with GetInstance wrapping each item
 * handle in an Interaction.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class InteractionList : AbstractDalverexList<Interaction>
    {
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionList_getItem (int list, int index);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionList_getCount (int list);
        [DllImport ("dorroro.dll")]
        internal static extern void InteractionList_release(int list);


        internal InteractionList(int pointer) :
            base(
                pointer,
                new GetItemDelegate(InteractionList_getItem),
                new GetCountDelegate (InteractionList_getCount),
                new ReleaseDelegate(InteractionList_release)
            )
        {
        }

        internal override Interaction GetInstance(int value)
        {
            // Each call creates a new Interaction wrapper for the handle.
            return new Interaction(value);
        }

        public void Dispose ()
        {
            InteractionList_release(_pointer);
            // Zeroing makes later list calls pass 0.
            _pointer = 0;
        }

    }

}
