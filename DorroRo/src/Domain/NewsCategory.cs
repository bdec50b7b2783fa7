/*
 * Wraps a native news category handle and exposes its schema and term as managed strings copied on
 * each read. The handle is freed by Dispose or by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsCategory : DalverexBean {
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsCategory_getSchema (int instance);
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsCategory_getTerm (int instance);
        [DllImport ("dorroro.dll")] internal extern static void NewsCategory_release (int list);

        internal NewsCategory (int pointer) : base(pointer) {
        }

        ~NewsCategory () {
            NewsCategory_release (_pointer);
        }

        /// <summary>
        /// This releases the native category and zeroes the handle, so later reads query handle 0.
        /// </summary>
        public void Dispose () {
            NewsCategory_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A zero pointer from native code yields null.
        /// </summary>
        public string Schema { get {
                return Marshal.PtrToStringAnsi(NewsCategory_getSchema(_pointer));
            }
        }

        public string Term { get {
                return Marshal.PtrToStringAnsi(NewsCategory_getTerm(_pointer));
            }
        }
    }
}
