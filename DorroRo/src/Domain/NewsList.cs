/*
 * Exposes a native list of news records, as returned by NewsService, through the generic list
 * base. Each item handle becomes a News wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsList: AbstractDalverexList<News> {
        [DllImport ("dorroro.dll")] internal extern static int NewsList_getItem (int list, int index);
        [DllImport ("dorroro.dll")] internal extern static int NewsList_getCount (int list);
        [DllImport ("dorroro.dll")] internal extern static void NewsList_release (int list);

        internal NewsList (int pointer) : base (pointer, NewsList_getItem, NewsList_getCount, NewsList_release) { }

        /// <summary>
        /// Each item handle is wrapped in a new News object that owns that handle.
        /// </summary>
        internal override News GetInstance (int value) {
            return new News (value);
        }

        public void Dispose () {
            NewsList_release (_pointer);
            _pointer = 0;
        }
    }
}
