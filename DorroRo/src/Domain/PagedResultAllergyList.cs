/*
 * Typed list of PagedResultAllergy pages backed by a native list handle. The native item, count
 * and release functions go to the generic base, and GetInstance builds a PagedResultAllergy for
 * each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultAllergyList : AbstractDalverexList<PagedResultAllergy>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAllergyList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAllergyList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PagedResultAllergyList_release(int list);

        internal PagedResultAllergyList(int pointer):base(pointer, PagedResultAllergyList_getItem, PagedResultAllergyList_getCount, PagedResultAllergyList_release)
        {
        }

        internal override PagedResultAllergy GetInstance(int value)
        {
            return new PagedResultAllergy(value);
        }

        /// <summary>
        /// Releases the native list, then sets _pointer to 0.
        /// </summary>
        public void Dispose()
        {
            PagedResultAllergyList_release(_pointer);
            _pointer = 0;
        }
    }
}
