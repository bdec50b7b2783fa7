/*
 * Reads a native paged Product search result through an integer handle, returning its page number,
 * page size, row count and a ProductList of records. Each property is a direct call into
 * dorroro.dll. Dispose releases the handle and resets it to 0, and the finalizer calls the same
 * release export.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Product records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultProduct : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProduct_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProduct_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProduct_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultProduct_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultProduct_release(int list);

         internal PagedResultProduct(int pointer) : base(pointer) {}

        ~PagedResultProduct()
        {
            PagedResultProduct_release(_pointer);
        }

        /// <summary>
        /// Releases the handle before clearing it, so the finalizer that runs afterwards passes 0
        /// rather than a released handle.
        /// </summary>
        public void Dispose()
        {
            PagedResultProduct_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultProduct_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultProduct_getPageSize(_pointer); } }

        public ProductList Result { get { return new ProductList(PagedResultProduct_getResult(_pointer)); } }

        /// <summary>
        /// Comes from its own native call; nothing in this class ties it to PageSize or to the size
        /// of Result.
        /// </summary>
        public int RowCount { get { return PagedResultProduct_getRowCount(_pointer); } }
    }
}
