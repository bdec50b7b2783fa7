/*
 * Wraps a native paged Indication search result, exposing its page number, page size, row count
 * and an IndicationList of records. Each is obtained by calling the matching dorroro.dll export
 * with the handle held by the object. Dispose releases the handle and clears it to 0, and the
 * finalizer calls the same release export.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Indication records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultIndication : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultIndication_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultIndication_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultIndication_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultIndication_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultIndication_release(int list);

         internal PagedResultIndication(int pointer) : base(pointer) {}

        /// <summary>
        /// Invoked by the garbage collector and passes _pointer as it stands, so after Dispose it
        /// passes 0.
        /// </summary>
        ~PagedResultIndication()
        {
            PagedResultIndication_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultIndication_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultIndication_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultIndication_getPageSize(_pointer); } }

        /// <summary>
        /// Calls the native getter on every read and returns a new IndicationList each time.
        /// </summary>
        public IndicationList Result { get { return new IndicationList(PagedResultIndication_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultIndication_getRowCount(_pointer); } }
    }
}
