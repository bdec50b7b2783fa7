/*
 * Wraps a native content record, text plus its type string, used for both News.Content and
 * News.Summary. Strings are copied from ANSI pointers on every property read.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NewsContent : DalverexBean {
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsContent_getContent(int instance);
        [DllImport ("dorroro.dll")] internal extern static IntPtr NewsContent_getType(int instance);
        [DllImport ("dorroro.dll")] internal extern static void NewsContent_release (int list);

        internal NewsContent (int pointer) : base(pointer) {
        }

        ~NewsContent () {
            NewsContent_release (_pointer);
        }

        /// <summary>
        /// This releases the native record and sets the handle to 0 so the wrapper no longer refers
        /// to it.
        /// </summary>
        public void Dispose () {
            NewsContent_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A zero pointer from native code yields null.
        /// </summary>
        public string Content { get {
                return Marshal.PtrToStringAnsi(NewsContent_getContent(_pointer));
            }
        }

        public string Type { get {
                return Marshal.PtrToStringAnsi(NewsContent_getType(_pointer));
            }
        }
    }
}
