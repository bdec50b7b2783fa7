/*
 * Wraps a native Sfmg record behind an integer handle, with its code, id and name read from
 * dorroro.dll on each access. SfmgList wraps native lists of these records, as returned by the
 * SfmgService searches. Each wrapper releases its native object through Dispose or its finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Sfmg : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Sfmg_getCode(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Sfmg_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Sfmg_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void Sfmg_release(int list);


        internal Sfmg(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// Finalization releases the native record using whatever handle remains.
        /// </summary>
        ~Sfmg()
        {
            Sfmg_release(_pointer);
        }

        /// <summary>
        /// Releases the native record immediately and sets the handle to 0.
        /// </summary>
        public void Dispose()
        {
            Sfmg_release(_pointer);
            _pointer = 0;
        }

		public string Code
		{
			get
			{
									// Copies the native ANSI string into a managed string, and a
									// zero pointer gives null.
									return Marshal.PtrToStringAnsi(Sfmg_getCode(_pointer));
			}
		}

		public int Id
		{
			get
			{
									return Sfmg_getId(_pointer);
			}
		}

		public string Name
		{
			get
			{
									return Marshal.PtrToStringAnsi(Sfmg_getName(_pointer));
			}
		}

    }

    public class SfmgList : AbstractDalverexList<Sfmg>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SfmgList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int SfmgList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void SfmgList_release(int list);

        /// <summary>
        /// Supplies the base list with the native item, count and release functions for Sfmg lists.
        /// </summary>
        internal SfmgList(int pointer)
            : base(pointer,
                   new GetItemDelegate(SfmgList_getItem),
                   new GetCountDelegate(SfmgList_getCount),
                   new ReleaseDelegate(SfmgList_release))
        {
        }

        /// <summary>
        /// Wraps a native item handle as an Sfmg.
        /// </summary>
        internal override Sfmg GetInstance(int value)
        {
            return new Sfmg(value);
        }

        public void Dispose()
        {
            SfmgList_release(_pointer);
            _pointer = 0;
        }
    }
}
