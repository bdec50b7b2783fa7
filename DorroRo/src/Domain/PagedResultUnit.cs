/*
 * Wraps a native paged result of posology units. Page number, page size and row count are read
 * from dorroro.dll on each access, and Result wraps the native result handle in a new
 * PosologyUnitList each time.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultUnit : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUnit_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUnit_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUnit_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUnit_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultUnit_release(int list);

         internal PagedResultUnit(int pointer) : base(pointer) {}

        /// <summary>
        /// Releases the native object held in _pointer when the wrapper is collected.
        /// </summary>
        ~PagedResultUnit()
        {
            PagedResultUnit_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultUnit_release(_pointer);
            // After this the handle is 0, so any later getter or the finalizer passes 0 to
            // dorroro.dll.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultUnit_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultUnit_getPageSize(_pointer); } }

        public PosologyUnitList Result { get { return new PosologyUnitList(PagedResultUnit_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultUnit_getRowCount(_pointer); } }
    }
}
