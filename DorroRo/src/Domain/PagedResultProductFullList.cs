/*
 * Wraps a native list of paged results. The constructor hands the base class the list's native
 * item, count and release functions, and GetInstance turns a raw item handle into a
 * PagedResultProductFull.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultProductFullList : AbstractDalverexList<PagedResultProductFull>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductFullList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductFullList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultProductFullList_release(int list);

         internal PagedResultProductFullList(int pointer) : base(pointer, PagedResultProductFullList_getItem, PagedResultProductFullList_getCount, PagedResultProductFullList_release) {}

        internal override PagedResultProductFull GetInstance(int value)
        {
            // Each call builds a new wrapper, so two calls for one handle give two objects whose
            // finalizers both release it.
            return new PagedResultProductFull(value);
        }

        public void Dispose()
        {
            PagedResultProductFullList_release(_pointer);
            _pointer = 0;
        }
    }
}
