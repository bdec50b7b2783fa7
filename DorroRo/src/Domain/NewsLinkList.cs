/*
 * Exposes a native list of news links through the generic list base. Each item handle is wrapped
 * in a NewsLink.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsLinkList: AbstractDalverexList<NewsLink> {
        [DllImport ("dorroro.dll")] internal extern static int NewsLinkList_getItem (int list, int index);
        [DllImport ("dorroro.dll")] internal extern static int NewsLinkList_getCount (int list);
        [DllImport ("dorroro.dll")] internal extern static void NewsLinkList_release (int list);

        /// <summary>
        /// The list handle and the three native list functions are passed to the base.
        /// </summary>
        internal NewsLinkList (int pointer) : base (pointer, NewsLinkList_getItem, NewsLinkList_getCount, NewsLinkList_release) { }

        /// <summary>
        /// Each item handle is wrapped in a NewsLink that releases it on Dispose or finalization.
        /// </summary>
        internal override NewsLink GetInstance (int value) {
            return new NewsLink (value);
        }

        public void Dispose () {
            NewsLinkList_release (_pointer);
            _pointer = 0;
        }
    }
}
