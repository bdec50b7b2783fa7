/*
 * Wraps a native news link record and exposes its href, rel and type as managed strings. Each read
 * calls dorroro.dll and copies the ANSI text, and Dispose or the finalizer frees the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsLink : DalverexBean {
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsLink_getHref(int instance);
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsLink_getRel(int instance);
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsLink_getType(int instance);
        [DllImport ("dorroro.dll")] internal extern static void NewsLink_release (int list);

        internal NewsLink (int pointer) : base(pointer) {
        }

        ~NewsLink () {
            NewsLink_release (_pointer);
        }

        /// <summary>
        /// This releases the native link and zeroes the handle, so further reads pass 0 to native
        /// code.
        /// </summary>
        public void Dispose () {
            NewsLink_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Marshal.PtrToStringAnsi turns a zero pointer into null, so an absent href is null.
        /// </summary>
        public string Href { get {
                return Marshal.PtrToStringAnsi(NewsLink_getHref(_pointer));
            }
        }

        public string Rel { get {
                return Marshal.PtrToStringAnsi(NewsLink_getRel(_pointer));
            }
        }

        /// <summary>
        /// The type string is copied fresh on each read, so repeated reads allocate new strings.
        /// </summary>
        public string Type { get {
                return Marshal.PtrToStringAnsi(NewsLink_getType(_pointer));
            }
        }
    }
}
