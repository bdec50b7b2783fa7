using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Read-only view over a native list; item access, count and release all go through dorroro.dll
    /// using the handle given at construction.
    /// </summary>
    public class UcdList : AbstractDalverexList<Ucd>
    {
        [DllImport("dorroro.dll")]
        internal extern static int UcdList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal extern static int UcdList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal extern static void UcdList_release(int list);

        internal UcdList(/*int*/int pointer) : base(
            pointer,
            UcdList_getItem,
                        UcdList_getCount,
                        UcdList_release)
        {
        }

        internal override Ucd GetInstance(/*int*/int value)
        {
            return new Ucd(value);
        }




        /// <summary>
        ///	Liberation de l'instance en memoire
        /// </summary>
        public void Dispose()
        {
            UcdList_release(_pointer);
            // Zeroed after release so this wrapper no longer holds the freed native handle.
            _pointer = 0;
        }
    }
}
