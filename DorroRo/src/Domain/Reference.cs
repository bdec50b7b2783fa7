/*
 * Wraps native reference records, each giving a date, a name and a type text, and lists of them.
 * Reference forwards its int handle to the native getters. It turns the date from seconds after
 * the Unix epoch into a DateTime and releases the handle through Reference_release in Dispose or
 * its finalizer. ReferenceList gives AbstractDalverexList the native item, count and release
 * functions and wraps each item through GetInstance.
 */
using System;
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a reference that was loaded and keeps track of it as long
    /// as the object is not disposed.
    public class Reference : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal extern static long Reference_getReferenceDate (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static IntPtr Reference_getReferenceName (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static IntPtr Reference_getReferenceType (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void Reference_release (int list);
        
        internal Reference (int pointer) : base (pointer)
        {
        }

        ~Reference ()
        {
            Reference_release(_pointer);
        }

        /// <summary>
        /// Releases the native record now and zeroes the handle, so later calls pass 0.
        /// </summary>
        public void Dispose ()
        {
            Reference_release(_pointer);
            _pointer = 0;
        }

        public DateTime ReferenceDate { 
        	get {
				// The native value is read as seconds after the Unix epoch in UTC: 86400 gives the
				// epoch plus one day, with Kind Utc. Zero maps to default(DateTime), the minimum
				// value with Kind Unspecified, not to the epoch. Negative values give times before
				// the epoch, and a result past DateTime.MaxValue throws.
				var l = Reference_getReferenceDate(_pointer);
				if (l != 0) return new DateTime (1970, 1, 1,0,0,0,DateTimeKind.Utc) + TimeSpan.FromSeconds (l);
				else return new DateTime();
        	} 
        }

        public string ReferenceName { 
        	get {
				// Copies the ANSI text into a managed string on each read; a null pointer gives
				// null.
				return Marshal.PtrToStringAnsi(Reference_getReferenceName(_pointer));
        	} 
        }

        public string ReferenceType { 
        	get {
				// Same copy as ReferenceName; the type is returned as text, not as an enumeration.
				return Marshal.PtrToStringAnsi(Reference_getReferenceType(_pointer));
        	} 
        }
    }
    /// Act as a list while keeping the references instances loaded as long as the
    /// object if not disposed.
    public class ReferenceList: AbstractDalverexList<Reference>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  ReferenceList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  ReferenceList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void ReferenceList_release (int list);
        
        internal ReferenceList (int pointer) : base(pointer, ReferenceList_getItem, ReferenceList_getCount, ReferenceList_release)
        {
        }
        
        /// <summary>
        /// Wraps one item handle; the Reference then takes care of releasing it.
        /// </summary>
        internal override Reference GetInstance (Int32 value)
        {
            return new Reference(value);
        }

        public void Dispose()
        {
            ReferenceList_release(_pointer);
            _pointer = 0;
        }
    }
}
