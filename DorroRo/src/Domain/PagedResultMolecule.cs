/*
 * Turns a native paged Molecule search result into properties for its page number, page size, row
 * count and a MoleculeList of records. Each value is requested from dorroro.dll with the stored
 * handle at the time it is read. The same release export serves both Dispose and the finalizer.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Wraps a native paged search result over Molecule records, held by the integer handle in _pointer;
    /// every property calls into the native library on each read.
    /// </summary>
    public class PagedResultMolecule : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultMolecule_getPageNumber(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultMolecule_getPageSize(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultMolecule_getResult(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultMolecule_getRowCount(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultMolecule_release(int list);

         internal PagedResultMolecule(int pointer) : base(pointer) {}

        ~PagedResultMolecule()
        {
            PagedResultMolecule_release(_pointer);
        }

        public void Dispose()
        {
            // Order matters here: the release call needs the live handle, and only afterwards is
            // _pointer cleared.
            PagedResultMolecule_release(_pointer);
            // With _pointer at 0, the finalizer later passes 0 instead of the handle that was
            // already released.
            _pointer = 0;
        }

        public int PageNumber { get { return PagedResultMolecule_getPageNumber(_pointer); } }

        public int PageSize { get { return PagedResultMolecule_getPageSize(_pointer); } }

        public MoleculeList Result { get { return new MoleculeList(PagedResultMolecule_getResult(_pointer)); } }

        /// <summary>
        /// Each value comes from a separate native call, independent of PageSize and of the size of
        /// Result.
        /// </summary>
        public int RowCount { get { return PagedResultMolecule_getRowCount(_pointer); } }
    }
}
