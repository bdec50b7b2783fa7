/*
 * Wraps one native physico-chemical interaction by handle. Id and Name are read from dorroro.dll
 * on every access, and Dispose or the finalizer releases the native object.
 */
using System;
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PhysicoChemicalInteraction : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern int PhysicoChemicalInteraction_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern System.IntPtr PhysicoChemicalInteraction_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PhysicoChemicalInteraction_release(int list);

         internal PhysicoChemicalInteraction(int pointer) : base(pointer) {}

        ~PhysicoChemicalInteraction()
        {
            PhysicoChemicalInteraction_release(_pointer);
        }

        public void Dispose()
        {
            PhysicoChemicalInteraction_release(_pointer);
            _pointer = 0;
        }

        public int Id { get { return PhysicoChemicalInteraction_getId(_pointer); } }

        /// <summary>
        /// Marshal.PtrToStringAnsi copies the native ANSI string into a new managed string on each
        /// read, and returns null if the native pointer is zero.
        /// </summary>
        public string Name { get { return Marshal.PtrToStringAnsi(PhysicoChemicalInteraction_getName(_pointer)); } }
    }
}
