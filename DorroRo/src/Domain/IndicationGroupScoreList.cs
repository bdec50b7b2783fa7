/*
 * Presents a native list of score objects as an AbstractDalverexList. The constructor gives the
 * base class the list handle plus the library's item, count and release functions, and GetInstance
 * wraps each raw item handle in an IndicationGroupScore.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class IndicationGroupScoreList : AbstractDalverexList<IndicationGroupScore>
    {
        [DllImport ("dorroro.dll")]
        internal static extern int IndicationGroupScoreList_getItem (int list, int index);
        [DllImport ("dorroro.dll")]
        internal static extern int IndicationGroupScoreList_getCount (int list);
        [DllImport ("dorroro.dll")]
        internal static extern void IndicationGroupScoreList_release(int list);


        internal IndicationGroupScoreList(int pointer) :
            base(
                pointer,
                new GetItemDelegate(IndicationGroupScoreList_getItem),
                new GetCountDelegate (IndicationGroupScoreList_getCount),
                new ReleaseDelegate(IndicationGroupScoreList_release)
            )
        {
        }

        /// <summary>
        /// Wraps one item handle obtained through the getItem function; each call creates a fresh
        /// wrapper, so two fetches of the same index give distinct objects.
        /// </summary>
        internal override IndicationGroupScore GetInstance(int value)
        {
            return new IndicationGroupScore(value);
        }

        public void Dispose ()
        {
            IndicationGroupScoreList_release(_pointer);
            // After this, later list calls pass 0 to the library.
            _pointer = 0;
        }

    }

}
