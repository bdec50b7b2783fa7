/*
 * Wraps a native related-element record, held as an integer handle, and reads its id and type
 * through dorroro.dll on every property access. RelatedElementList wraps a native list of such
 * records. Nothing is cached on the managed side, so each getter goes back to the native side with
 * the handle it currently holds.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RelatedElement : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RelatedElement_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr RelatedElement_getType(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void RelatedElement_release(int list);


        internal RelatedElement(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// When the garbage collector finalizes the wrapper, the native record is released using
        /// whatever handle is held at that moment.
        /// </summary>
        ~RelatedElement()
        {
            RelatedElement_release(_pointer);
        }

        /// <summary>
        /// Releases the native record at once and then sets the handle to 0.
        /// </summary>
        public void Dispose()
        {
            RelatedElement_release(_pointer);
            _pointer = 0;
        }

		public int Id
		{
			get
			{
									return RelatedElement_getId(_pointer);
			}
		}

		public string Type
		{
			get
			{
									// PtrToStringAnsi copies the native null-terminated ANSI text
									// into a new managed string, and a zero pointer gives null.
									return Marshal.PtrToStringAnsi(RelatedElement_getType(_pointer));
			}
		}

    }

    public class RelatedElementList : AbstractDalverexList<RelatedElement>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RelatedElementList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int RelatedElementList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void RelatedElementList_release(int list);

        /// <summary>
        /// The base list receives the native item, count and release functions for this list type.
        /// </summary>
        internal RelatedElementList(int pointer)
            : base(pointer,
                   new GetItemDelegate(RelatedElementList_getItem),
                   new GetCountDelegate(RelatedElementList_getCount),
                   new ReleaseDelegate(RelatedElementList_release))
        {
        }

        /// <summary>
        /// Turns one native item handle into a RelatedElement wrapper, which from then on releases
        /// that handle itself.
        /// </summary>
        internal override RelatedElement GetInstance(int value)
        {
            return new RelatedElement(value);
        }

        public void Dispose()
        {
            RelatedElementList_release(_pointer);
            _pointer = 0;
        }
    }
}
