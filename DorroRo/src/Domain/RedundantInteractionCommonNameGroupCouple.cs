/*
 * Wraps native records that pair two common name groups, A and B, with three molecule references:
 * RedundantMolecule and one for each drug side. It also wraps lists of such records. The class
 * keeps the int handle it was built with, and each property passes that handle to a matching
 * native getter. A 0 result becomes null; any other result is wrapped in a new CommonNameGroup or
 * Molecule. The handle goes back through the native release function in Dispose or the finalizer.
 * The list class gives AbstractDalverexList its native item, count and release functions and wraps
 * items through GetInstance.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Services;

namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a redundantinteractioncommonnamegroupcouple that was loaded and keeps track of it as long
    /// as the object is not disposed.
    /// </summary>
    public class RedundantInteractionCommonNameGroupCouple : DalverexBean
    {
        /// <summary>
        /// The properties below read a 0 result from these getters as no related record.
        /// </summary>
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCouple_getCommonNameGroupA (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCouple_getCommonNameGroupB (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCouple_getRedundantMolecule (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugA (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugB (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RedundantInteractionCommonNameGroupCouple_release (int list);
        
        /// <summary>
        /// The constructor is internal, so handles are wrapped only inside this assembly, for
        /// instance by the list's GetInstance.
        /// </summary>
        internal RedundantInteractionCommonNameGroupCouple(int pointer) : base(pointer)
        {
        }
        
        /// <summary>
        /// Runs when the garbage collector finalizes the object and passes the current _pointer to
        /// the native release function.
        /// </summary>
        ~RedundantInteractionCommonNameGroupCouple ()
        {
            RedundantInteractionCommonNameGroupCouple_release(_pointer);
        }

        /// <summary>
        /// Releases the native record at once and zeroes _pointer, so getters called afterwards
        /// pass 0.
        /// </summary>
        public void Dispose()
        {
            RedundantInteractionCommonNameGroupCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A 0 handle gives null. Any other handle becomes a new CommonNameGroup, built again on
        /// each read, so two reads return distinct objects.
        /// </summary>
        public CommonNameGroup CommonNameGroupA {
            get {
                var p = RedundantInteractionCommonNameGroupCouple_getCommonNameGroupA(_pointer);
                if (p != 0) {
                    return new CommonNameGroup(p);
                }
                else {
                    return null;
                }
            }
        }

        /// <summary>
        /// Same 0-to-null rule for the B side, read through its own native getter.
        /// </summary>
        public CommonNameGroup CommonNameGroupB {
            get {
                var p = RedundantInteractionCommonNameGroupCouple_getCommonNameGroupB(_pointer);
                if (p != 0) {
                    return new CommonNameGroup(p);
                }
                else {
                    return null;
                }
            }
        }

        /// <summary>
        /// Uses the same 0-to-null rule. This getter and the two drug-side getters below read
        /// separate native values, so each can be null on its own.
        /// </summary>
        public Molecule RedundantMolecule {
            get {
                var p = RedundantInteractionCommonNameGroupCouple_getRedundantMolecule(_pointer);
                if (p != 0) {
                    return new Molecule(p);
                }
                else {
                    return null;
                }
            }
        }

        /// <summary>
        /// This is the molecule for drug A. It is null when the native getter returns 0 and is a
        /// new Molecule wrapper otherwise.
        /// </summary>
        public Molecule RedundantMoleculeDrugA {
            get {
                var p = RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugA(_pointer);
                if (p != 0) {
                    return new Molecule(p);
                }
                else {
                    return null;
                }
            }
        }

        /// <summary>
        /// This is the drug B counterpart of the getter above, with the same null and wrapping
        /// rule.
        /// </summary>
        public Molecule RedundantMoleculeDrugB {
            get {
                var p = RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugB(_pointer);
                if (p != 0) {
                    return new Molecule(p);
                }
                else {
                    return null;
                }
            }
        }

    }
    
    /// <summary>
    /// Act as a list while keeping the redundantinteractioncommonnamegroupcouples instances loaded as long as the
    /// object if not disposed.
    /// /// </summary>
    public class RedundantInteractionCommonNameGroupCoupleList : AbstractDalverexList<RedundantInteractionCommonNameGroupCouple>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCoupleList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCommonNameGroupCoupleList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RedundantInteractionCommonNameGroupCoupleList_release (int list);
        
        /// <summary>
        /// Passes this type's native list functions to AbstractDalverexList, so the base list can
        /// index, count and release this native list.
        /// </summary>
        internal RedundantInteractionCommonNameGroupCoupleList(int pointer): base(pointer, RedundantInteractionCommonNameGroupCoupleList_getItem, RedundantInteractionCommonNameGroupCoupleList_getCount, RedundantInteractionCommonNameGroupCoupleList_release)
        {
        }

        /// <summary>
        /// Wraps an item handle; the new couple then owns the release of that item.
        /// </summary>
        internal override RedundantInteractionCommonNameGroupCouple GetInstance(Int32 value)
        {
            return new RedundantInteractionCommonNameGroupCouple(value);
        }

        public void Dispose()
        {
            RedundantInteractionCommonNameGroupCoupleList_release(_pointer);
            _pointer = 0;
        }
    }
}
