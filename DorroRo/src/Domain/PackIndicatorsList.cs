/*
 * Typed list of PackIndicators backed by a native list handle. The generic base receives the
 * native item, count and release functions, and calls GetInstance to wrap each item handle it gets
 * back.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackIndicatorsList : AbstractDalverexList<PackIndicators>
    {

        [DllImport("dorroro.dll")]
        internal static extern int PackIndicatorsList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PackIndicatorsList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PackIndicatorsList_release(int list);

        internal PackIndicatorsList(int pointer):base(pointer, PackIndicatorsList_getItem, PackIndicatorsList_getCount, PackIndicatorsList_release)
        {
        }

        internal override PackIndicators GetInstance(int value)
        {
            return new PackIndicators(value);
        }

        /// <summary>
        /// Releases the native list and sets _pointer to 0.
        /// </summary>
        public void Dispose()
        {
            PackIndicatorsList_release(_pointer);
            _pointer = 0;
        }
    }
}
