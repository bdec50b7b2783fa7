/*
 * Adapts a native list of PagedResultProductRange handles. The base class receives the three
 * native list functions as delegates, and GetInstance wraps each raw item handle it is given.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultProductRangeList : AbstractDalverexList<PagedResultProductRange>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductRangeList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductRangeList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultProductRangeList_release(int list);

         internal PagedResultProductRangeList(int pointer) : base(pointer, PagedResultProductRangeList_getItem, PagedResultProductRangeList_getCount, PagedResultProductRangeList_release) {}

        internal override PagedResultProductRange GetInstance(int value)
        {
            return new PagedResultProductRange(value);
        }

        public void Dispose()
        {
            // Releasing the list does not touch item wrappers already made; each of them still
            // releases its own handle when it is finalized.
            PagedResultProductRangeList_release(_pointer);
            _pointer = 0;
        }
    }
}
