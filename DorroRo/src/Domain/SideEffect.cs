/*
 * Wraps a native side-effect record behind an integer handle, exposing its id, its name and the
 * linked Apparatus, all fetched from dorroro.dll on each access. SideEffectList wraps native lists
 * of side effects. Both free their native objects on Dispose or when finalized.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SideEffect : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int SideEffect_getApparatus(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int SideEffect_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr SideEffect_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void SideEffect_release(int list);


        internal SideEffect(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// Finalization releases the native record with the handle held at that time.
        /// </summary>
        ~SideEffect()
        {
            SideEffect_release(_pointer);
        }

        /// <summary>
        /// Frees the native record now and zeroes the handle.
        /// </summary>
        public void Dispose()
        {
            SideEffect_release(_pointer);
            _pointer = 0;
        }

		public Apparatus Apparatus
		{
			get
			{
									// Every access asks the native side again and builds a new
									// Apparatus wrapper, so two reads give two separate objects
									// for the same handle value.
									int p = SideEffect_getApparatus(_pointer);

									// A zero handle means the side effect has no linked apparatus,
									// and the property then returns null.
									if (p != 0)
									{
										return new Apparatus(p);
									}

									return null;
							}
		}

		public int Id
		{
			get
			{
									return SideEffect_getId(_pointer);
			}
		}

		public string Name
		{
			get
			{
									// Copies the native ANSI name into a managed string, and a
									// zero pointer yields null.
									return Marshal.PtrToStringAnsi(SideEffect_getName(_pointer));
			}
		}

    }

    public class SideEffectList : AbstractDalverexList<SideEffect>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SideEffectList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int SideEffectList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void SideEffectList_release(int list);

        /// <summary>
        /// Gives the base list the native item, count and release functions for side-effect lists.
        /// </summary>
        internal SideEffectList(int pointer)
            : base(pointer,
                   new GetItemDelegate(SideEffectList_getItem),
                   new GetCountDelegate(SideEffectList_getCount),
                   new ReleaseDelegate(SideEffectList_release))
        {
        }

        /// <summary>
        /// Wraps a native item handle as a SideEffect.
        /// </summary>
        internal override SideEffect GetInstance(int value)
        {
            return new SideEffect(value);
        }

        public void Dispose()
        {
            SideEffectList_release(_pointer);
            _pointer = 0;
        }
    }
}
