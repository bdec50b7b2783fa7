/*
 * Exposes a native list of PagedResultUcd objects through AbstractDalverexList, passing it the
 * native getItem, getCount and release functions. GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultUcdList : AbstractDalverexList<PagedResultUcd>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultUcdList_release(int list);

         internal PagedResultUcdList(int pointer) : base(pointer, PagedResultUcdList_getItem, PagedResultUcdList_getCount, PagedResultUcdList_release) {}

        internal override PagedResultUcd GetInstance(int value)
        {
            // Each call makes a new wrapper, so wrapping one handle twice gives two finalizers
            // that both release it.
            return new PagedResultUcd(value);
        }

        public void Dispose()
        {
            PagedResultUcdList_release(_pointer);
            _pointer = 0;
        }
    }
}
