/*
 * Binds the base list to the native DocumentList functions, so that enumeration yields a new
 * Document wrapper for each index.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DocumentList : AbstractDalverexList<Document>
    {
        [DllImport("dorroro.dll")]
        internal extern static int DocumentList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal extern static int DocumentList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal extern static void DocumentList_release(int list);

        internal DocumentList(int pointer):base(pointer, DocumentList_getItem, DocumentList_getCount, DocumentList_release)
        {
        }

        internal override Document GetInstance(int value)
        {
            return new Document(value);
        }

        /// <summary>
        /// Releases the native list and sets the handle to 0. Document wrappers read from the list
        /// are separate managed objects, each with its own Dispose.
        /// </summary>
        public void Dispose()
        {
            DocumentList_release(_pointer);
            _pointer = 0;
        }
    }
}
