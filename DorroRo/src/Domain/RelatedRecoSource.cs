/*
 * Wraps a native related-recommendation-source record behind an integer handle and exposes its id
 * and type, each read live from dorroro.dll. RelatedRecoSourceList wraps a native list of these
 * records and builds a wrapper for each item handle. Both release their native object either
 * through Dispose or when finalized.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RelatedRecoSource : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RelatedRecoSource_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr RelatedRecoSource_getType(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void RelatedRecoSource_release(int list);


        internal RelatedRecoSource(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// When the finalizer runs, it releases the native record with the handle the object holds
        /// at that moment.
        /// </summary>
        ~RelatedRecoSource()
        {
            RelatedRecoSource_release(_pointer);
        }

        /// <summary>
        /// Frees the native record immediately and zeroes the handle, so any later getter passes 0
        /// to the native side.
        /// </summary>
        public void Dispose()
        {
            RelatedRecoSource_release(_pointer);
            _pointer = 0;
        }

		public int Id
		{
			get
			{
									return RelatedRecoSource_getId(_pointer);
			}
		}

		public string Type
		{
			get
			{
									// The returned pointer is copied into a managed string, and a
									// zero pointer yields null.
									return Marshal.PtrToStringAnsi(RelatedRecoSource_getType(_pointer));
			}
		}

    }

    public class RelatedRecoSourceList : AbstractDalverexList<RelatedRecoSource>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RelatedRecoSourceList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int RelatedRecoSourceList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void RelatedRecoSourceList_release(int list);

        /// <summary>
        /// Gives the base list the native get-item, count and release entry points of this list.
        /// </summary>
        internal RelatedRecoSourceList(int pointer)
            : base(pointer,
                   new GetItemDelegate(RelatedRecoSourceList_getItem),
                   new GetCountDelegate(RelatedRecoSourceList_getCount),
                   new ReleaseDelegate(RelatedRecoSourceList_release))
        {
        }

        /// <summary>
        /// Creates the element wrapper for a native item handle.
        /// </summary>
        internal override RelatedRecoSource GetInstance(int value)
        {
            return new RelatedRecoSource(value);
        }

        public void Dispose()
        {
            RelatedRecoSourceList_release(_pointer);
            _pointer = 0;
        }
    }
}
