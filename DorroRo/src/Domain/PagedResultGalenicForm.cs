/*
 * Gives managed access to a native paged GalenicForm search result: page number, page size, row
 * count and a GalenicFormList of records. All four read through one integer handle. Release of
 * that handle is routed through a single dorroro.dll export, called by both Dispose and the
 * finalizer.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over GalenicForm records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultGalenicForm : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultGalenicForm_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultGalenicForm_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultGalenicForm_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultGalenicForm_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultGalenicForm_release(int list);

         /// <summary>
         /// Internal, so callers outside this assembly cannot wrap an arbitrary handle; the handle
         /// goes to the base class and is read back through _pointer.
         /// </summary>
         internal PagedResultGalenicForm(int pointer) : base(pointer) {}

        ~PagedResultGalenicForm()
        {
            PagedResultGalenicForm_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultGalenicForm_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Plain pass-through: nothing is cached, so two reads make two native calls.
        /// </summary>
        public int PageNumber { get { return PagedResultGalenicForm_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultGalenicForm_getPageSize(_pointer); } }

        /// <summary>
        /// Each read fetches the record handle anew and wraps it in a new GalenicFormList.
        /// </summary>
        public GalenicFormList Result { get { return new GalenicFormList(PagedResultGalenicForm_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultGalenicForm_getRowCount(_pointer); } }
    }
}
