/*
 * Wraps a native list of PagedResultUcdFull handles. The base class gets the list's native item,
 * count and release functions, and GetInstance turns each raw item handle into a new wrapper.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultUcdFullList : AbstractDalverexList<PagedResultUcdFull>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdFullList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdFullList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultUcdFullList_release(int list);

         internal PagedResultUcdFullList(int pointer) : base(pointer, PagedResultUcdFullList_getItem, PagedResultUcdFullList_getCount, PagedResultUcdFullList_release) {}

        internal override PagedResultUcdFull GetInstance(int value)
        {
            return new PagedResultUcdFull(value);
        }

        public void Dispose()
        {
            // Frees only the list handle; item wrappers already made keep their own handles.
            PagedResultUcdFullList_release(_pointer);
            _pointer = 0;
        }
    }
}
