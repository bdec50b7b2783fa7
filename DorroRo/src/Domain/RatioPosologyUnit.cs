/*
 * Wraps native records that pair a posology unit with a float ratio, together with lists of them.
 * RatioPosologyUnit keeps its int handle, forwards it to the native getters, and releases it in
 * Dispose or the finalizer. RatioPosologyUnitList gives AbstractDalverexList the native item,
 * count and release functions and wraps each item handle through GetInstance.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Services;

namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a ratiopologyunit that was loaded and keeps track of it as long
    /// as the object is not disposed.
    /// </summary>
    public class RatioPosologyUnit : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal extern static int RatioPosologyUnit_getPosologyUnit (int instance);
        
        /// <summary>
        /// The value is marshalled as a 32-bit float, so it carries only single precision.
        /// </summary>
        [DllImport ("dorroro.dll")]
        internal extern static float RatioPosologyUnit_getRatioOfPosologyUnitOverDispensingUnit (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RatioPosologyUnit_release (int list);
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly, such as
        /// RatioPosologyUnitList.GetInstance, creates these wrappers.
        /// </summary>
        internal RatioPosologyUnit(int pointer) : base(pointer)
        {
        }
        
        ~RatioPosologyUnit ()
        {
            RatioPosologyUnit_release(_pointer);
        }

        /// <summary>
        /// Releases the native record at once and sets the handle to 0, so later getters pass 0.
        /// </summary>
        public void Dispose()
        {
            RatioPosologyUnit_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Returns null when the native getter yields 0. Otherwise it builds a new PosologyUnit on
        /// every read, so repeated reads return distinct objects.
        /// </summary>
        public PosologyUnit PosologyUnit {
            get {
                var p = RatioPosologyUnit_getPosologyUnit(_pointer);
                if (p != 0) {
                    return new PosologyUnit(p);
                }
                else {
                    return null;
                }
            }
        }

        public float RatioOfPosologyUnitOverDispensingUnit {
            get {
                return RatioPosologyUnit_getRatioOfPosologyUnitOverDispensingUnit(_pointer);
            }
        }

    }
    
    /// <summary>
    /// Act as a list while keeping the ratioposologyunits instances loaded as long as the
    /// object if not disposed.
    /// /// </summary>
    public class RatioPosologyUnitList : AbstractDalverexList<RatioPosologyUnit>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int RatioPosologyUnitList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int RatioPosologyUnitList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RatioPosologyUnitList_release (int list);
        
        /// <summary>
        /// Gives the base list this type's native functions for fetching an item by index, reading
        /// the count and releasing the list.
        /// </summary>
        internal RatioPosologyUnitList(int pointer): base(pointer, RatioPosologyUnitList_getItem, RatioPosologyUnitList_getCount, RatioPosologyUnitList_release)
        {
        }

        /// <summary>
        /// Called with an item handle from the native list; the new wrapper then releases that item
        /// itself.
        /// </summary>
        internal override RatioPosologyUnit GetInstance(Int32 value)
        {
            return new RatioPosologyUnit(value);
        }

        public void Dispose()
        {
            RatioPosologyUnitList_release(_pointer);
            _pointer = 0;
        }
    }
}
