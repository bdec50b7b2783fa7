/*
 * Wraps a native record in dorroro.dll that links a product to allergy and molecule data, holding
 * it as an int handle in the inherited _pointer. Each property passes that handle to an exported
 * getter. An object-valued result is turned into a new wrapper when the returned handle is
 * nonzero, and into null when it is 0. Nothing is cached, so every read calls native code again
 * and builds a fresh wrapper. The record's handle goes back through ProductAllergyCouple_release,
 * either in Dispose or in the finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductAllergyCouple : DalverexBean
    {
        /// <summary>
        /// All imports use StdCall and carry handles as 32-bit ints; the properties below read a
        /// returned 0 as "no object".
        /// </summary>
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCouple_getAllergy(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCouple_getAllergyLinked(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCouple_getAllergyPatient(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCouple_getId(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCouple_getMolecule(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductAllergyCouple_getProduct(int instance);

        /// <summary>
        /// Called with this wrapper's own handle by both Dispose and the finalizer.
        /// </summary>
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductAllergyCouple_release(int list);

        /// <summary>
        /// Internal, so raw handles are turned into wrappers only inside this assembly, for example
        /// by ProductAllergyCoupleList.GetInstance; the base constructor receives the handle.
        /// </summary>
        internal ProductAllergyCouple(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Runs on the garbage collector's finalizer thread when the wrapper is collected, and
        /// releases whatever value _pointer holds at that moment.
        /// </summary>
        ~ProductAllergyCouple()
        {
            ProductAllergyCouple_release(this._pointer);
        }

        /// <summary>
        /// Releases the native record immediately and then zeroes _pointer, so any later property
        /// read or finalizer call passes 0 to the native side.
        /// </summary>
        public void Dispose()
        {
            ProductAllergyCouple_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// For example, a native return of 0 yields null, and any other value, such as 5, yields
        /// new Allergy(5).
        /// </summary>
        public Allergy Allergy
        {
            get
            {
                int pointer = ProductAllergyCouple_getAllergy(_pointer);
                if (pointer != 0)
                {
                    return new Allergy(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Uses the same zero-to-null mapping as Allergy, but through a separate native getter.
        /// </summary>
        public Allergy AllergyLinked
        {
            get
            {
                int pointer = ProductAllergyCouple_getAllergyLinked(_pointer);
                if (pointer != 0)
                {
                    return new Allergy(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Uses the same zero-to-null mapping, read through the patient-specific getter.
        /// </summary>
        public Allergy AllergyPatient
        {
            get
            {
                int pointer = ProductAllergyCouple_getAllergyPatient(_pointer);
                if (pointer != 0)
                {
                    return new Allergy(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// A plain int returned as is, so there is no null case here.
        /// </summary>
        public int Id
        {
            get
            {
                return ProductAllergyCouple_getId(_pointer);
            }
        }

        /// <summary>
        /// A zero handle gives null; otherwise a new Molecule wrapper is created on every read.
        /// </summary>
        public Molecule Molecule
        {
            get
            {
                int pointer = ProductAllergyCouple_getMolecule(_pointer);
                if (pointer != 0)
                {
                    return new Molecule(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// A zero handle gives null; otherwise each read creates a new Product wrapper.
        /// </summary>
        public Product Product
        {
            get
            {
                int pointer = ProductAllergyCouple_getProduct(_pointer);
                if (pointer != 0)
                {
                    return new Product(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

    }
}
