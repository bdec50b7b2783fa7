/*
 * Wraps native records that pair two products, A and B, with three molecule references:
 * RedundantMolecule and one for each drug side. It also wraps lists of such records. The object
 * keeps the int handle it was built with and passes it to a native getter for each property. A 0
 * result maps to null, and any other result becomes a new Product or Molecule. Dispose or the
 * finalizer releases the handle. The list class passes AbstractDalverexList its native item, count
 * and release functions and wraps items through GetInstance.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Services;

namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a redundantinteractioncouple that was loaded and keeps track of it as long
    /// as the object is not disposed.
    /// </summary>
    public class RedundantInteractionCouple : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCouple_getProductA (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCouple_getProductB (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCouple_getRedundantMolecule (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCouple_getRedundantMoleculeDrugA (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCouple_getRedundantMoleculeDrugB (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RedundantInteractionCouple_release (int list);
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly, such as
        /// RedundantInteractionCoupleList.GetInstance, creates these wrappers.
        /// </summary>
        internal RedundantInteractionCouple(int pointer) : base(pointer)
        {
        }
        
        /// <summary>
        /// The finalizer passes whatever _pointer holds at collection time to the native release
        /// function.
        /// </summary>
        ~RedundantInteractionCouple ()
        {
            RedundantInteractionCouple_release(_pointer);
        }

        /// <summary>
        /// Releases the record now and zeroes the handle, so calls after this pass 0 to native
        /// code.
        /// </summary>
        public void Dispose()
        {
            RedundantInteractionCouple_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// A 0 handle means no product A and gives null. Otherwise a new Product is built on every
        /// read.
        /// </summary>
        public Product ProductA {
            get {
                var p = RedundantInteractionCouple_getProductA(_pointer);
                if (p != 0) {
                    return new Product(p);
                }
                else {
                    return null;
                }
            }
        }

        /// <summary>
        /// The same rule applies to the B side of the couple.
        /// </summary>
        public Product ProductB {
            get {
                var p = RedundantInteractionCouple_getProductB(_pointer);
                if (p != 0) {
                    return new Product(p);
                }
                else {
                    return null;
                }
            }
        }

        /// <summary>
        /// Returns null for 0 and a new Molecule otherwise. It is checked apart from the drug-side
        /// molecules below.
        /// </summary>
        public Molecule RedundantMolecule {
            get {
                var p = RedundantInteractionCouple_getRedundantMolecule(_pointer);
                if (p != 0) {
                    return new Molecule(p);
                }
                else {
                    return null;
                }
            }
        }

        public Molecule RedundantMoleculeDrugA {
            get {
                var p = RedundantInteractionCouple_getRedundantMoleculeDrugA(_pointer);
                if (p != 0) {
                    return new Molecule(p);
                }
                else {
                    return null;
                }
            }
        }

        public Molecule RedundantMoleculeDrugB {
            get {
                var p = RedundantInteractionCouple_getRedundantMoleculeDrugB(_pointer);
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
    /// Act as a list while keeping the redundantinteractioncouples instances loaded as long as the
    /// object if not disposed.
    /// /// </summary>
    public class RedundantInteractionCoupleList : AbstractDalverexList<RedundantInteractionCouple>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCoupleList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int  RedundantInteractionCoupleList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void RedundantInteractionCoupleList_release (int list);
        
        /// <summary>
        /// The base list receives this type's native item, count and release functions.
        /// </summary>
        internal RedundantInteractionCoupleList(int pointer): base(pointer, RedundantInteractionCoupleList_getItem, RedundantInteractionCoupleList_getCount, RedundantInteractionCoupleList_release)
        {
        }

        /// <summary>
        /// Each item handle becomes its own couple wrapper, which then releases that item.
        /// </summary>
        internal override RedundantInteractionCouple GetInstance(Int32 value)
        {
            return new RedundantInteractionCouple(value);
        }

        public void Dispose()
        {
            RedundantInteractionCoupleList_release(_pointer);
            _pointer = 0;
        }
    }
}
