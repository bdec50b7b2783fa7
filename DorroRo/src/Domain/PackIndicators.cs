/*
 * Wraps a native record that links a pack to its indicator list. Both properties fetch a fresh
 * handle from dorroro.dll on every read and wrap it in a new managed object. Dispose releases the
 * record and sets the handle to 0.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackIndicators : DalverexBean
    {

        internal PackIndicators(int pointer) : base(pointer)
        {
        }

        ~PackIndicators()
        {
            PackIndicators_release(_pointer);
        }

        [DllImport("dorroro.dll")]
        internal static extern int PackIndicators_getIndicators(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern int PackIndicators_getPack(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern void PackIndicators_release(int list);
        
        public void Dispose()
        {
            PackIndicators_release(_pointer);
            _pointer = 0;
        }

        public IndicatorList Indicators
        {
            get
            {
                // The handle is wrapped without a zero check, so this always returns a list
                // object.
                return new IndicatorList(PackIndicators_getIndicators(_pointer));
            }
        }

        public Pack Pack
        {
            get
            {
                // A zero handle means no pack is attached. In that case the getter returns null
                // instead of building a wrapper.
                int __ptr = PackIndicators_getPack(_pointer);
                
                return __ptr == 0 ? null : new Pack(__ptr);
            }
        }
    }
}
