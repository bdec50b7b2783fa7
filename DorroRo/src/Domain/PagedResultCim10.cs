/*
 * Presents a native paged Cim10 search result as a page number, a page size, a row count and a
 * Cim10List of records. Each value comes from its own dorroro.dll export, called with the stored
 * handle. Instances can only be created by code in this assembly, through the internal
 * constructor.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Cim10 records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultCim10 : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCim10_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCim10_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCim10_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCim10_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultCim10_release(int list);

         internal PagedResultCim10(int pointer) : base(pointer) {}

        ~PagedResultCim10()
        {
            PagedResultCim10_release(_pointer);
        }

        /// <summary>
        /// Releases the native result first and then sets _pointer to 0. After that, the finalizer
        /// and any later getter pass 0 instead of the handle that was just released.
        /// </summary>
        public void Dispose()
        {
            PagedResultCim10_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultCim10_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultCim10_getPageSize(_pointer); } }

        /// <summary>
        /// Each read calls the native getter again and wraps the returned handle in a new
        /// Cim10List, so two reads give two distinct list objects.
        /// </summary>
        public Cim10List Result { get { return new Cim10List(PagedResultCim10_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultCim10_getRowCount(_pointer); } }
    }
}
