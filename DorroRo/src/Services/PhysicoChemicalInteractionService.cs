/*
 * Searches physico-chemical interactions through dorroro.dll. GetInstance stores the vapi handle
 * that every search then passes as its first argument, so it must run before any search; until
 * then vapi is 0. Each search calls one native function and maps a returned handle of 0 to null,
 * otherwise wrapping it in the matching domain type. The common-name-group search and the comment
 * search by product return comment couples. The name and product searches return interaction
 * lists, and the id and single-name searches return one interaction.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Services
{
    public class PhysicoChemicalInteractionService : AbstractDalverexService<PhysicoChemicalInteractionService>
    {

        //----------------------------------------- DLL INTERFACE --------------------------------

        [DllImport("dorroro.dll")]
        static extern int PhysicoChemicalInteractionService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

        [DllImport("dorroro.dll")]
        static extern int PhysicoChemicalInteractionService_searchById(int vapi, int physicoChemicalInteractionId);

        /// <summary>
        /// name is marshalled as a null-terminated ANSI string; a null string is passed as a null
        /// pointer.
        /// </summary>
        [DllImport("dorroro.dll")]
        static extern int PhysicoChemicalInteractionService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        [DllImport("dorroro.dll")]
        static extern int PhysicoChemicalInteractionService_searchByProductId(int vapi, int productId);

        [DllImport("dorroro.dll")]
        static extern int PhysicoChemicalInteractionService_searchCommentByProductId(int vapi, int productId);

        [DllImport("dorroro.dll")]
        static extern int PhysicoChemicalInteractionService_searchOneByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);


        //----------------------------------------- DELEGATE CONSTRUCTOR --------------------------------

        int vapi;

        /// <summary>
        /// Stores the handle and returns this same object rather than a new one, so calling it
        /// again replaces the handle for all later searches.
        /// </summary>
        internal override PhysicoChemicalInteractionService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        //----------------------------------------- CODE --------------------------------

        public DorroRo.Domain.PhysicoChemicalInteractionCommentCoupleList SearchByCommonNameGroupId(int commonNameGroupId)
        {
            var p = PhysicoChemicalInteractionService_searchByCommonNameGroupId(vapi, commonNameGroupId);
            // A zero handle means there is no result list, so null is returned; callers must check
            // for null before iterating.
            return (p == 0) ? null : new DorroRo.Domain.PhysicoChemicalInteractionCommentCoupleList(p);
        }

        public DorroRo.Domain.PhysicoChemicalInteraction SearchById(int physicoChemicalInteractionId)
        {
            var p = PhysicoChemicalInteractionService_searchById(vapi, physicoChemicalInteractionId);
            // A zero from the native search becomes null; any other handle is wrapped in a new
            // PhysicoChemicalInteraction, whose finalizer releases it.
            return (p == 0) ? null : new DorroRo.Domain.PhysicoChemicalInteraction(p);
        }

        public DorroRo.Domain.PhysicoChemicalInteractionList SearchByName(string name)
        {
            var p = PhysicoChemicalInteractionService_searchByName(vapi, name);
            return (p == 0) ? null : new DorroRo.Domain.PhysicoChemicalInteractionList(p);
        }

        public DorroRo.Domain.PhysicoChemicalInteractionList SearchByProductId(int productId)
        {
            var p = PhysicoChemicalInteractionService_searchByProductId(vapi, productId);
            return (p == 0) ? null : new DorroRo.Domain.PhysicoChemicalInteractionList(p);
        }

        public DorroRo.Domain.PhysicoChemicalInteractionCommentCoupleList SearchCommentByProductId(int productId)
        {
            var p = PhysicoChemicalInteractionService_searchCommentByProductId(vapi, productId);
            return (p == 0) ? null : new DorroRo.Domain.PhysicoChemicalInteractionCommentCoupleList(p);
        }

        public DorroRo.Domain.PhysicoChemicalInteraction SearchOneByName(string name)
        {
            var p = PhysicoChemicalInteractionService_searchOneByName(vapi, name);
            return (p == 0) ? null : new DorroRo.Domain.PhysicoChemicalInteraction(p);
        }
    }
}
