using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Pack records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultPack : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPack_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPack_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPack_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultPack_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultPack_release(int list);

         internal PagedResultPack(int pointer) : base(pointer) {}

        /// <summary>
        /// Frees the native object when the wrapper is collected.
        /// </summary>
        ~PagedResultPack()
        {
            PagedResultPack_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultPack_release(_pointer);
            // Zeroing the handle means later property reads pass 0 to the native library.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultPack_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultPack_getPageSize(_pointer); } }

        /// <summary>
        /// Each read builds a new list wrapper around the handle the native library returns.
        /// </summary>
        public PackList Result { get { return new PackList(PagedResultPack_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultPack_getRowCount(_pointer); } }
    }
}
