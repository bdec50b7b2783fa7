/*
 * Wraps native recommendation domains, each with an id, a name, a type and its own list of
 * recommendations, and lists of such domains. RecoDomain forwards its int handle to the native
 * getters and releases it through RecoDomain_release in Dispose or its finalizer. RecoDomainList
 * gives AbstractDalverexList the native item, count and release functions and wraps each item
 * through GetInstance.
 */
using System;
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a domain that was loaded and keeps track of it as long
    /// as the object is not disposed.
    public class RecoDomain : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  RecoDomain_getId (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static IntPtr RecoDomain_getName (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RecoDomain_getRecos (int instance);
        
        /// <summary>
        /// The marshaller maps the native return value directly onto RecoDomainType.
        /// </summary>
        [DllImport ("dorroro.dll")]
        internal extern static RecoDomainType RecoDomain_getType (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RecoDomain_release (int list);
        
        internal RecoDomain (int pointer) : base (pointer)
        {
        }

        ~RecoDomain ()
        {
            RecoDomain_release(_pointer);
        }

        /// <summary>
        /// Releases the native domain at once and zeroes the handle, so later calls pass 0.
        /// </summary>
        public void Dispose ()
        {
            RecoDomain_release(_pointer);
            _pointer = 0;
        }

        public int Id { 
        	get {
				return RecoDomain_getId(_pointer);
        	} 
        }

        public string Name { 
        	get {
				// Copies ANSI text into a managed string on each read; a null pointer gives null.
				return Marshal.PtrToStringAnsi(RecoDomain_getName(_pointer));
        	} 
        }

        /// <summary>
        /// Builds a new RecoList from the returned handle on every read. Each read therefore yields
        /// a separate list object with its own release.
        /// </summary>
        public RecoList Recos { 
        	get {
                return new RecoList(RecoDomain_getRecos(_pointer));
        	} 
        }

        public RecoDomainType Type { 
        	get {
				return RecoDomain_getType(_pointer);
        	} 
        }
    }
    /// Act as a list while keeping the recodomains instances loaded as long as the
    /// object if not disposed.
    public class RecoDomainList: AbstractDalverexList<RecoDomain>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  RecoDomainList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RecoDomainList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RecoDomainList_release (int list);
        
        internal RecoDomainList (int pointer) : base(pointer, RecoDomainList_getItem, RecoDomainList_getCount, RecoDomainList_release)
        {
        }
        
        /// <summary>
        /// Wraps an item handle as a RecoDomain, which then takes care of releasing it.
        /// </summary>
        internal override RecoDomain GetInstance (Int32 value)
        {
            return new RecoDomain(value);
        }

        public void Dispose()
        {
            RecoDomainList_release(_pointer);
            _pointer = 0;
        }
    }
}
