using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Atc records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultAtc : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAtc_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAtc_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAtc_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAtc_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultAtc_release(int list);

         internal PagedResultAtc(int pointer) : base(pointer) {}

        /// <summary>
        /// Frees the native object when the wrapper is collected.
        /// </summary>
        ~PagedResultAtc()
        {
            PagedResultAtc_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultAtc_release(_pointer);
            // Zeroing the handle means later property reads pass 0 to the native library.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultAtc_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultAtc_getPageSize(_pointer); } }

        /// <summary>
        /// Each read builds a new list wrapper around the handle the native library returns.
        /// </summary>
        public AtcList Result { get { return new AtcList(PagedResultAtc_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultAtc_getRowCount(_pointer); } }
    }
}
