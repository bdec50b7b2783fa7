/*
 * Wraps a native news record, identified by an integer handle, in a managed object whose
 * properties call into dorroro.dll on every read. Strings are copied from ANSI pointers, nested
 * records and lists are wrapped in new managed objects, and dates arrive as Unix seconds. The
 * handle is released either explicitly through Dispose or by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class News : DalverexBean {
        [DllImport ("dorroro.dll")] internal extern static IntPtr News_getAuthorName (int instance);
        [DllImport ("dorroro.dll")] internal extern static int News_getCategories (int instance);
        [DllImport ("dorroro.dll")] internal extern static int News_getContent (int instance);
        [DllImport ("dorroro.dll")] internal extern static int News_getId (int instance);
        [DllImport ("dorroro.dll")] internal extern static int News_getLinks (int instance);
        [DllImport ("dorroro.dll")] internal extern static long News_getPublishedDate (int instance);
        [DllImport ("dorroro.dll")] internal extern static int News_getSummary (int instance);
        [DllImport ("dorroro.dll")] internal extern static IntPtr News_getTitle (int instance);
        [DllImport ("dorroro.dll")] internal extern static long News_getUpdatedDate (int instance);
        [DllImport ("dorroro.dll")] internal extern static void News_release (int list);

        internal News (int pointer) : base(pointer) {
        }

        /// <summary>
        /// The finalizer releases the native record when the wrapper is collected and Dispose was
        /// never called.
        /// </summary>
        ~News () {
            News_release (_pointer);
        }

        /// <summary>
        /// After Dispose, _pointer is 0, so any later property read passes handle 0 to the native
        /// getters.
        /// </summary>
        public void Dispose () {
            News_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Marshal.PtrToStringAnsi returns null for a zero pointer, so a missing author name comes
        /// back as null rather than an empty string.
        /// </summary>
        public string AuthorName { get {
                return Marshal.PtrToStringAnsi(News_getAuthorName(_pointer));
            }
        }

        /// <summary>
        /// There is no zero check here, unlike Content, so a list wrapper is returned whatever
        /// handle the native call gives.
        /// </summary>
        public NewsCategoryList Categories { get {
                return new NewsCategoryList(News_getCategories(_pointer));
            }
        }

        /// <summary>
        /// Content is optional: a zero handle from native code becomes null instead of a wrapper
        /// around 0.
        /// </summary>
        public NewsContent Content { get {
                int p = News_getContent(_pointer);
                if(p != 0) {
                    return new NewsContent(p);
                }
                return null;
            }
        }

        public int Id { get {
                return News_getId(_pointer);
            }
        }

        public NewsLinkList Links { get {
                return new NewsLinkList(News_getLinks(_pointer));
            }
        }

        /// <summary>
        /// Native code gives whole seconds since 1970-01-01 UTC, for example 86400 becomes
        /// 1970-01-02 00:00 UTC. A value of 0 means no date and yields default(DateTime),
        /// 0001-01-01, not the epoch.
        /// </summary>
        public DateTime PublishedDate { get {
                long seconds = News_getPublishedDate(_pointer);
                if(seconds != 0) {
                    return new DateTime (1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(seconds) ;
                }
                return default(DateTime);
            }
        }

        public NewsContent Summary { get {
                int p = News_getSummary(_pointer);
                if(p != 0) {
                    return new NewsContent(p);
                }
                return null;
            }
        }

        public string Title { get {
                return Marshal.PtrToStringAnsi(News_getTitle(_pointer));
            }
        }

        /// <summary>
        /// This uses the same Unix-seconds convention as PublishedDate, with 0 mapped to
        /// default(DateTime).
        /// </summary>
        public DateTime UpdatedDate { get {
                long seconds = News_getUpdatedDate(_pointer);
                if(seconds != 0) {
                    return new DateTime (1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(seconds) ;
                }
                return default(DateTime);
            }
        }
    }
}
