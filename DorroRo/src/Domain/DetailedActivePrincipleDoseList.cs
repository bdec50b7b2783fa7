/*
 * Binds the base list to the native DetailedActivePrincipleDoseList functions, so that indexing
 * and enumeration yield DetailedActivePrincipleDose wrappers built from the native item values.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DetailedActivePrincipleDoseList : AbstractDalverexList<DetailedActivePrincipleDose>
    {
        [DllImport("dorroro.dll")]
        internal extern static int DetailedActivePrincipleDoseList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal extern static int DetailedActivePrincipleDoseList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal extern static void DetailedActivePrincipleDoseList_release(int list);

        internal DetailedActivePrincipleDoseList(int pointer):base(pointer, DetailedActivePrincipleDoseList_getItem, DetailedActivePrincipleDoseList_getCount, DetailedActivePrincipleDoseList_release)
        {
        }

        internal override DetailedActivePrincipleDose GetInstance(int value)
        {
            return new DetailedActivePrincipleDose(value);
        }

        /// <summary>
        /// Releases the native list through its release entry point and sets the handle to 0, so
        /// any later Count or Item call passes 0 to the native functions.
        /// </summary>
        public void Dispose()
        {
            DetailedActivePrincipleDoseList_release(_pointer);
            _pointer = 0;
        }
    }
}
