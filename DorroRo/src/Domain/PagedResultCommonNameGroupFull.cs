/*
 * Exposes a native paged CommonNameGroupFull search result through four getters: page number, page
 * size, row count and a CommonNameGroupFullList of the records. Each getter forwards the stored
 * integer handle to a matching dorroro.dll export. Dispose and the finalizer both end the object's
 * use of that handle through the same release export.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over CommonNameGroupFull records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultCommonNameGroupFull : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCommonNameGroupFull_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCommonNameGroupFull_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCommonNameGroupFull_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultCommonNameGroupFull_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultCommonNameGroupFull_release(int list);

         internal PagedResultCommonNameGroupFull(int pointer) : base(pointer) {}

        /// <summary>
        /// Runs when the garbage collector collects the object and calls release with whatever
        /// _pointer holds at that moment, which is 0 if Dispose has already run.
        /// </summary>
        ~PagedResultCommonNameGroupFull()
        {
            PagedResultCommonNameGroupFull_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultCommonNameGroupFull_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultCommonNameGroupFull_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultCommonNameGroupFull_getPageSize(_pointer); } }

        /// <summary>
        /// No list is cached: every read asks the native side for the result handle again and
        /// builds a fresh CommonNameGroupFullList around it.
        /// </summary>
        public CommonNameGroupFullList Result { get { return new CommonNameGroupFullList(PagedResultCommonNameGroupFull_getResult(_pointer)); } }

        public int RowCount { get { return PagedResultCommonNameGroupFull_getRowCount(_pointer); } }
    }
}
