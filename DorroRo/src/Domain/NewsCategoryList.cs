/*
 * Exposes a native list of news categories through the generic list base, supplying the native
 * item, count and release functions. Each item handle is wrapped as a NewsCategory.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsCategoryList: AbstractDalverexList<NewsCategory> {
        [DllImport ("dorroro.dll")] internal extern static int NewsCategoryList_getItem (int list, int index);
        [DllImport ("dorroro.dll")] internal extern static int NewsCategoryList_getCount (int list);
        [DllImport ("dorroro.dll")] internal extern static void NewsCategoryList_release (int list);

        /// <summary>
        /// The three native functions are handed to the base class, which holds the list handle in
        /// _pointer.
        /// </summary>
        internal NewsCategoryList (int pointer) : base (pointer, NewsCategoryList_getItem, NewsCategoryList_getCount, NewsCategoryList_release) { }

        /// <summary>
        /// Every item handle gets a new managed wrapper, and each wrapper releases its own handle.
        /// </summary>
        internal override NewsCategory GetInstance (int value) {
            return new NewsCategory (value);
        }

        public void Dispose () {
            NewsCategoryList_release (_pointer);
            _pointer = 0;
        }
    }
}
