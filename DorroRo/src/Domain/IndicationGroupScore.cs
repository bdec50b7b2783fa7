/*
 * Wraps a native score record held in dorroro.dll behind an integer handle and reads each field
 * with a library call on that handle. Nested objects come back as new managed wrappers around
 * handles the library returns, and a zero handle becomes null for the indication group. Dispose
 * releases the handle and zeroes it, and the finalizer releases whatever handle the object still
 * holds at that point.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class IndicationGroupScore : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal static extern int IndicationGroupScore_getGroupingProducts (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int IndicationGroupScore_getId (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int IndicationGroupScore_getIndicationGroup (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int IndicationGroupScore_getScore (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern void IndicationGroupScore_release(int list);


        internal IndicationGroupScore(int pointer) : base(pointer)
        {
        }

        ~IndicationGroupScore()
        {
            IndicationGroupScore_release(_pointer);
        }

        public void Dispose ()
        {
            IndicationGroupScore_release(_pointer);
            // Zeroing the handle means any later property read passes 0 to the library, and the
            // finalizer's release call also receives 0 instead of the handle already freed here.
            _pointer = 0;
        }

        public ProductList GroupingProducts
        {
            get
            {
                // Each read builds a new ProductList around the handle the library returns; unlike
                // IndicationGroup below, no zero check is made, so a list object is created even
                // when the handle is 0.
                return new ProductList(IndicationGroupScore_getGroupingProducts(_pointer));
            }
        }

        public int Id
        {
            get
            {
                return IndicationGroupScore_getId(_pointer);
            }
        }

        public IndicationGroup IndicationGroup
        {
            get
            {
                int p = IndicationGroupScore_getIndicationGroup(_pointer);
                // A zero handle means no group is attached; it is reported as null instead of a
                // wrapper around 0.
                if (p != 0)
                {
                    return new IndicationGroup(p);
                }
                return null;
            }
        }

        public int Score
        {
            get
            {
                return IndicationGroupScore_getScore(_pointer);
            }
        }
    }
}
