/*
 * Wraps a native paged-result handle from dorroro.dll. Each property getter calls the matching
 * native function with _pointer on every access, and nothing is cached. Result wraps the returned
 * handle in a new ProductFullList each time it is read.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultProductFull : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductFull_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductFull_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductFull_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductFull_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultProductFull_release(int list);

         internal PagedResultProductFull(int pointer) : base(pointer) {}

        /// <summary>
        /// Runs when the garbage collector reclaims the wrapper, and releases whatever handle
        /// _pointer holds at that moment.
        /// </summary>
        ~PagedResultProductFull()
        {
            PagedResultProductFull_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultProductFull_release(_pointer);
            // Once the handle is zeroed, any later getter or the finalizer passes 0 to the native
            // side instead of the released handle.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultProductFull_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultProductFull_getPageSize(_pointer); } }

        public ProductFullList Result { get { return new ProductFullList(PagedResultProductFull_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultProductFull_getRowCount(_pointer); } }
    }
}
