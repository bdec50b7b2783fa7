/*
 * Exposes a native list of content records through the generic list base. Each item handle is
 * wrapped as a NewsContent.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsContentList: AbstractDalverexList<NewsContent> {
        [DllImport ("dorroro.dll")] internal extern static int NewsContentList_getItem (int list, int index);
        [DllImport ("dorroro.dll")] internal extern static int NewsContentList_getCount (int list);
        [DllImport ("dorroro.dll")] internal extern static void NewsContentList_release (int list);

        /// <summary>
        /// The base receives the list handle and the native getItem, getCount and release
        /// functions.
        /// </summary>
        internal NewsContentList (int pointer) : base (pointer, NewsContentList_getItem, NewsContentList_getCount, NewsContentList_release) { }

        /// <summary>
        /// Each call returns a new wrapper that owns its own item handle.
        /// </summary>
        internal override NewsContent GetInstance (int value) {
            return new NewsContent (value);
        }

        public void Dispose () {
            NewsContentList_release (_pointer);
            _pointer = 0;
        }
    }
}
