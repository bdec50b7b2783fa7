/*
 * Exposes a native list of precaution and sub-population pairs; the constructor gives the base
 * list this type's item, count and release entry points, and GetInstance wraps each item handle in
 * a PrecautionEppPair.
 */
using System.Runtime.InteropServices;
using DorroRo;
    
namespace DorroRo.Domain
{
    /// <summary>
    /// <para>liste de paire de précaution et de sous-population</para>
    /// </summary>
    public class PrecautionEppPairList : AbstractDalverexList<PrecautionEppPair>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PrecautionEppPairList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int PrecautionEppPairList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void PrecautionEppPairList_release(int list);
        internal PrecautionEppPairList(int pointer) : base(pointer, PrecautionEppPairList_getItem, PrecautionEppPairList_getCount, PrecautionEppPairList_release)
        {
        }

        internal override PrecautionEppPair GetInstance(int value)
        {
            return new PrecautionEppPair(value);
        }

        /// <summary>
        /// Frees the native list, then zeroes the handle so later native calls receive 0 instead of
        /// the freed value.
        /// </summary>
        public void Dispose()
        {
            PrecautionEppPairList_release(_pointer);
            _pointer = 0;
        }

    }
}
