/*
 * Exposes a native paged result of UcdFull items. Each getter forwards _pointer to its dorroro.dll
 * function without caching, and Result builds a fresh UcdFullList around the returned handle on
 * each read.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PagedResultUcdFull : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdFull_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdFull_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdFull_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultUcdFull_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultUcdFull_release(int list);

         internal PagedResultUcdFull(int pointer) : base(pointer) {}

        /// <summary>
        /// Releases the handle held in _pointer when the wrapper is collected.
        /// </summary>
        ~PagedResultUcdFull()
        {
            PagedResultUcdFull_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultUcdFull_release(_pointer);
            // After zeroing, any read or finalizer that follows passes 0 instead of the freed
            // handle.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultUcdFull_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultUcdFull_getPageSize(_pointer); } }

        /// <summary>
        /// A result handle of 0 is still wrapped; no null mapping is done here.
        /// </summary>
        public UcdFullList Result { get { return new UcdFullList(PagedResultUcdFull_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultUcdFull_getRowCount(_pointer); } }
    }
}
