/*
 * Presents a native list of indicators as an AbstractDalverexList by passing the list handle and
 * the library's item, count and release functions to the base, with GetInstance wrapping each
 * returned item handle in an Indicator.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class IndicatorList : AbstractDalverexList<Indicator>
    {
        [DllImport ("dorroro.dll")]
        internal static extern int IndicatorList_getItem (int list, int index);
        [DllImport ("dorroro.dll")]
        internal static extern int IndicatorList_getCount (int list);
        [DllImport ("dorroro.dll")]
        internal static extern void IndicatorList_release(int list);


        internal IndicatorList(int pointer) :
            base(
                pointer,
                new GetItemDelegate(IndicatorList_getItem),
                new GetCountDelegate (IndicatorList_getCount),
                new ReleaseDelegate(IndicatorList_release)
            )
        {
        }

        internal override Indicator GetInstance(int value)
        {
            // Each call makes a new wrapper around the given item handle.
            return new Indicator(value);
        }

        public void Dispose ()
        {
            IndicatorList_release(_pointer);
            // Later calls on this list pass 0 as the handle.
            _pointer = 0;
        }

    }

}
