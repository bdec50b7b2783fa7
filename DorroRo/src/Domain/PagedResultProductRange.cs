/*
 * Exposes a native paged result of product ranges by handle. PageNumber, PageSize and RowCount go
 * straight to dorroro.dll on each read, and Result builds a fresh ProductRangeList around the
 * native result handle whenever it is read.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultProductRange : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductRange_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductRange_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductRange_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProductRange_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultProductRange_release(int list);

         internal PagedResultProductRange(int pointer) : base(pointer) {}

        /// <summary>
        /// Releases the handle held when the wrapper is collected; after Dispose that handle is 0.
        /// </summary>
        ~PagedResultProductRange()
        {
            PagedResultProductRange_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultProductRange_release(_pointer);
            // From here on, reads pass 0 to the native getters instead of the released handle.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultProductRange_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultProductRange_getPageSize(_pointer); } }

        public ProductRangeList Result { get { return new ProductRangeList(PagedResultProductRange_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultProductRange_getRowCount(_pointer); } }
    }
}
