/*
 * Wraps a native result of an interaction check across common-name groups and exposes three lists
 * from it: interacting couples, groups that are not homogeneous by interactions, and groups whose
 * interactions are unknown. Each property asks the library for a list handle and wraps it in a new
 * list object. Dispose frees and zeroes the result's handle; otherwise the finalizer frees it.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class InteractionCommonNameGroupResult : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResult_getInteractionCommonNameGroupCoupleList (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResult_getNoHomogeneousByInteractionsCommonNameGroupList (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResult_getUnkownCommonNameGroupInteractionList (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern void InteractionCommonNameGroupResult_release(int list);


        internal InteractionCommonNameGroupResult(int pointer) : base(pointer)
        {
        }

        ~InteractionCommonNameGroupResult()
        {
            InteractionCommonNameGroupResult_release(_pointer);
        }

        public void Dispose ()
        {
            InteractionCommonNameGroupResult_release(_pointer);
            // Later property reads and the finalizer's release pass 0 after this.
            _pointer = 0;
        }

        public InteractionCoupleCommonNameGroupList InteractionCommonNameGroupCoupleList
        {
            get
            {
                // No zero check is made, so a list wrapper is always returned, even for a zero
                // handle; each read creates a new one.
                return new InteractionCoupleCommonNameGroupList(InteractionCommonNameGroupResult_getInteractionCommonNameGroupCoupleList(_pointer));
            }
        }

        public CommonNameGroupList NoHomogeneousByInteractionsCommonNameGroupList
        {
            get
            {
                // Built the same way as the couple list: a new wrapper per read, with no zero
                // check.
                return new CommonNameGroupList(InteractionCommonNameGroupResult_getNoHomogeneousByInteractionsCommonNameGroupList(_pointer));
            }
        }

        public CommonNameGroupList UnkownCommonNameGroupInteractionList
        {
            get
            {
                // Same pattern as the other two lists; the property keeps the spelling of the
                // native function name.
                return new CommonNameGroupList(InteractionCommonNameGroupResult_getUnkownCommonNameGroupInteractionList(_pointer));
            }
        }
    }
}
