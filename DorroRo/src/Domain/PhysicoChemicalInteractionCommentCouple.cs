/*
 * Pairs a native comment string with a native PhysicoChemicalInteraction. Both are fetched from
 * dorroro.dll on each read: the comment as an ANSI string and the interaction as a new wrapper.
 */
using System;
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
    public class PhysicoChemicalInteractionCommentCouple : DalverexBean
    {

        [DllImport("dorroro.dll")]
        internal static extern System.IntPtr PhysicoChemicalInteractionCommentCouple_getComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PhysicoChemicalInteractionCommentCouple_getPhysicoChemicalInteraction(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PhysicoChemicalInteractionCommentCouple_release(int list);

         internal PhysicoChemicalInteractionCommentCouple(int pointer) : base(pointer) {}

        ~PhysicoChemicalInteractionCommentCouple()
        {
            PhysicoChemicalInteractionCommentCouple_release(_pointer);
        }

        public void Dispose()
        {
            PhysicoChemicalInteractionCommentCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A zero native pointer yields null; otherwise the ANSI text is copied into a managed
        /// string.
        /// </summary>
        public string Comment { get { return Marshal.PtrToStringAnsi(PhysicoChemicalInteractionCommentCouple_getComment(_pointer)); } }

        /// <summary>
        /// A zero handle means there is no interaction, so null is returned. Any other handle gets
        /// a new wrapper on each read, each with its own finalizer release.
        /// </summary>
        public PhysicoChemicalInteraction PhysicoChemicalInteraction { get { var p = PhysicoChemicalInteractionCommentCouple_getPhysicoChemicalInteraction(_pointer); return (p == 0) ? null : new PhysicoChemicalInteraction(p); } }
    }
}
