/*
 * Wraps a native indicator behind an integer handle: its id and value text are read on demand from
 * dorroro.dll, and the handle is freed by Dispose or else by the finalizer.
 */
using System;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Indicator : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal static extern int Indicator_getId (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern IntPtr Indicator_getIndicatorValue (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern void Indicator_release(int list);


        internal Indicator(int pointer) : base(pointer)
        {
        }

        ~Indicator()
        {
            Indicator_release(_pointer);
        }

        public void Dispose ()
        {
            Indicator_release(_pointer);
            // Zeroing the handle makes later reads, and the finalizer's release, pass 0 rather
            // than the freed handle.
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return Indicator_getId(_pointer);
            }
        }

        public string IndicatorValue
        {
            get
            {
                // The library returns a pointer to an ANSI C string, which is copied into a new
                // managed string on every read; a zero pointer yields null.
                return Marshal.PtrToStringAnsi (Indicator_getIndicatorValue (_pointer));
            }
        }
    }
}
