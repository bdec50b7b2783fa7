/*
 * Wraps one native document by its handle and exposes its id, name, title, type and two forms of
 * its URL. Text properties read an ANSI string pointer from native code and copy it into a managed
 * string on each access. The finalizer and Dispose both pass the handle to the native release
 * function.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Document : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Document_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Document_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Document_getTitle(int instance);

        /// <summary>
        /// The native return value is marshalled directly as the DocumentType enum through its
        /// underlying integer type.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern DocumentType Document_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Document_getURL(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Document_getUrlAsString(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Document_release(int list);

        internal Document(int pointer):base(pointer)
        {
        }

        ~Document()
        {
            Document_release(_pointer);
        }

        public void Dispose()
        {
            Document_release(_pointer);
            _pointer = 0;
        }
		
        public int Id
        {
            get
            {
                return Document_getId(_pointer);
            }
        }
		
        public String Name
        {
            get
            {
                // PtrToStringAnsi gives null when the native pointer is zero, so Name, Title and
                // UrlAsString can all be null.
                return Marshal.PtrToStringAnsi(Document_getName(_pointer));
            }
        }
		
        public String Title
        {
            get
            {
                return Marshal.PtrToStringAnsi(Document_getTitle(_pointer));
            }
        }
		
        public DocumentType Type
        {
            get
            {
                return Document_getType(_pointer);
            }
        }
		
        /// <summary>
        /// Null or empty text gives null rather than a Uri. Text that the Uri constructor cannot
        /// parse as an absolute URI throws UriFormatException.
        /// </summary>
        public Uri URL
        {
            get
            {
                string text=Marshal.PtrToStringAnsi(Document_getURL(_pointer));
				if (!string.IsNullOrEmpty(text))
					return new Uri(text); else return null;
            }
        }
		
        public String UrlAsString
        {
            get
            {
                return Marshal.PtrToStringAnsi(Document_getUrlAsString(_pointer));
            }
        }
    }
}
