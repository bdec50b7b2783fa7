/*
 * Wraps a native Saumon record, held by an integer handle, with a code, id and name that are
 * fetched from dorroro.dll on every access. SaumonList wraps a native list of Saumon records and
 * is what SaumonService returns for its multi-result lookups. Both release their native object on
 * Dispose or when finalized.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Saumon : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Saumon_getCode(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Saumon_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Saumon_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void Saumon_release(int list);


        internal Saumon(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// Releases the native record during finalization, using the handle held at that time.
        /// </summary>
        ~Saumon()
        {
            Saumon_release(_pointer);
        }

        /// <summary>
        /// Releases the native record at once and sets the handle to 0.
        /// </summary>
        public void Dispose()
        {
            Saumon_release(_pointer);
            _pointer = 0;
        }

		public string Code
		{
			get
			{
									// Each access copies the native ANSI text into a new managed
									// string, and a zero pointer gives null.
									return Marshal.PtrToStringAnsi(Saumon_getCode(_pointer));
			}
		}

		public int Id
		{
			get
			{
									return Saumon_getId(_pointer);
			}
		}

		public string Name
		{
			get
			{
									return Marshal.PtrToStringAnsi(Saumon_getName(_pointer));
			}
		}

    }

    public class SaumonList : AbstractDalverexList<Saumon>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SaumonList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int SaumonList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void SaumonList_release(int list);

        /// <summary>
        /// Passes the native item, count and release functions for Saumon lists to the base list.
        /// </summary>
        internal SaumonList(int pointer)
            : base(pointer,
                   new GetItemDelegate(SaumonList_getItem),
                   new GetCountDelegate(SaumonList_getCount),
                   new ReleaseDelegate(SaumonList_release))
        {
        }

        /// <summary>
        /// Wraps a native item handle as a Saumon.
        /// </summary>
        internal override Saumon GetInstance(int value)
        {
            return new Saumon(value);
        }

        public void Dispose()
        {
            SaumonList_release(_pointer);
            _pointer = 0;
        }
    }
}
