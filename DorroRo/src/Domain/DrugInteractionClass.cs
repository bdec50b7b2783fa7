/*
 * Wraps one native drug interaction class by its handle and reads its id and name through native
 * getters on each access. The finalizer and Dispose both give the handle to the native release
 * function, and Dispose then sets it to 0.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DrugInteractionClass : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int DrugInteractionClass_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr DrugInteractionClass_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void DrugInteractionClass_release(int list);

        internal DrugInteractionClass(int pointer):base(pointer)
        {
        }

        ~DrugInteractionClass()
        {
            DrugInteractionClass_release(_pointer);
        }

        public void Dispose()
        {
            DrugInteractionClass_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return DrugInteractionClass_getId(_pointer);
            }
        }
		
        /// <summary>
        /// The ANSI string is copied into a managed string on each read, and a zero pointer yields
        /// null.
        /// </summary>
        public String Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(DrugInteractionClass_getName(_pointer));
            }
        }
    }
}
