/*
 * Wraps native recommendation records and lists of them. A Reco forwards its stored int handle to
 * native getters for its id, name and URL text, and hands the handle back through Reco_release in
 * Dispose or its finalizer. RecoList supplies AbstractDalverexList with the native item, count and
 * release functions and wraps each item handle as a Reco.
 */
using System;
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a recommendation that was loaded and keeps track of it as long
    /// as the object is not disposed.
    public class Reco : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  Reco_getId (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static IntPtr Reco_getName (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static IntPtr Reco_getUrlAsString (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void Reco_release (int list);
        
        internal Reco (int pointer) : base (pointer)
        {
        }

        ~Reco ()
        {
            Reco_release(_pointer);
        }

        /// <summary>
        /// Releases the record now and sets the handle to 0, so every later call passes 0.
        /// </summary>
        public void Dispose ()
        {
            Reco_release(_pointer);
            _pointer = 0;
        }

        public int Id { 
        	get {
				return Reco_getId(_pointer);
        	} 
        }

        public string Name { 
        	get {
				// Each read copies the native ANSI text into a new managed string, and a null
				// native pointer gives null.
				return Marshal.PtrToStringAnsi(Reco_getName(_pointer));
        	} 
        }

        public string UrlAsString { 
        	get {
				// Same copy as Name, so each read goes back to native code again.
				return Marshal.PtrToStringAnsi(Reco_getUrlAsString(_pointer));
        	} 
        }
    }
    /// Act as a list while keeping the recos instances loaded as long as the
    /// object if not disposed.
    public class RecoList: AbstractDalverexList<Reco>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  RecoList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RecoList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RecoList_release (int list);
        
        internal RecoList (int pointer) : base(pointer, RecoList_getItem, RecoList_getCount, RecoList_release)
        {
        }
        
        /// <summary>
        /// Wraps one item handle from the list; the resulting Reco releases it on Dispose or
        /// finalization.
        /// </summary>
        internal override Reco GetInstance (Int32 value)
        {
            return new Reco(value);
        }

        public void Dispose()
        {
            RecoList_release(_pointer);
            _pointer = 0;
        }
    }
}
