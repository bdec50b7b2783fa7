/*
 * Wraps a native Semp record behind an integer handle and exposes its code, id and name, each read
 * from dorroro.dll when the property is accessed. SempList wraps native lists of Semp records, as
 * returned by SempService. Native objects are freed on Dispose or when the wrapper is finalized.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Semp : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Semp_getCode(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Semp_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Semp_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void Semp_release(int list);


        internal Semp(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// Finalization releases the native record with the handle held at that moment.
        /// </summary>
        ~Semp()
        {
            Semp_release(_pointer);
        }

        /// <summary>
        /// Frees the native record now and zeroes the handle.
        /// </summary>
        public void Dispose()
        {
            Semp_release(_pointer);
            _pointer = 0;
        }

		public string Code
		{
			get
			{
									// The native ANSI text is copied into a fresh managed string,
									// and a zero pointer yields null.
									return Marshal.PtrToStringAnsi(Semp_getCode(_pointer));
			}
		}

		public int Id
		{
			get
			{
									return Semp_getId(_pointer);
			}
		}

		public string Name
		{
			get
			{
									return Marshal.PtrToStringAnsi(Semp_getName(_pointer));
			}
		}

    }

    public class SempList : AbstractDalverexList<Semp>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SempList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int SempList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void SempList_release(int list);

        /// <summary>
        /// Hands the base list the native get-item, count and release functions of Semp lists.
        /// </summary>
        internal SempList(int pointer)
            : base(pointer,
                   new GetItemDelegate(SempList_getItem),
                   new GetCountDelegate(SempList_getCount),
                   new ReleaseDelegate(SempList_release))
        {
        }

        /// <summary>
        /// Builds the Semp wrapper for one native item handle.
        /// </summary>
        internal override Semp GetInstance(int value)
        {
            return new Semp(value);
        }

        public void Dispose()
        {
            SempList_release(_pointer);
            _pointer = 0;
        }
    }
}
