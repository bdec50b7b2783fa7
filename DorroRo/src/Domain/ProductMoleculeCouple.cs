/*
 * Wraps a native record that links a product to a molecule and to allergy data, including
 * patient-side allergy and molecule entries. Each object property passes the handle in _pointer to
 * its own exported getter, and the returned handle is mapped to null when it is 0 and to a new
 * wrapper otherwise. Id is returned straight from native code. No value is cached, so each read
 * crosses into native code again. Dispose or the finalizer releases the record through
 * ProductMoleculeCouple_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductMoleculeCouple : DalverexBean
    {
        /// <summary>
        /// All imports use StdCall and int handles; the getters below treat a returned 0 as
        /// "absent".
        /// </summary>
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getAllergy(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getAllergyLinked(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getAllergyPatient(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getId(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getMolecule(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getMoleculePatient(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductMoleculeCouple_getProduct(int instance);

        /// <summary>
        /// Invoked with this wrapper's own handle by Dispose and the finalizer.
        /// </summary>
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductMoleculeCouple_release(int list);

        /// <summary>
        /// Internal; ProductMoleculeCoupleList.GetInstance is one of the places that builds these
        /// from item handles.
        /// </summary>
        internal ProductMoleculeCouple(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Runs at collection time and releases whatever value _pointer holds then.
        /// </summary>
        ~ProductMoleculeCouple()
        {
            ProductMoleculeCouple_release(this._pointer);
        }

        /// <summary>
        /// Releases the record immediately and zeroes _pointer, so later reads and the finalizer
        /// pass 0.
        /// </summary>
        public void Dispose()
        {
            ProductMoleculeCouple_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// Example: a return of 0 gives null, and a return of 7 gives new Allergy(7).
        /// </summary>
        public Allergy Allergy
        {
            get
            {
                int pointer = ProductMoleculeCouple_getAllergy(_pointer);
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
        /// Uses the same zero-to-null rule, read through its own native getter.
        /// </summary>
        public Allergy AllergyLinked
        {
            get
            {
                int pointer = ProductMoleculeCouple_getAllergyLinked(_pointer);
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
        /// Uses the same zero-to-null rule, read through the patient allergy getter.
        /// </summary>
        public Allergy AllergyPatient
        {
            get
            {
                int pointer = ProductMoleculeCouple_getAllergyPatient(_pointer);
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
        /// A plain int from native code, with no null case.
        /// </summary>
        public int Id
        {
            get
            {
                return ProductMoleculeCouple_getId(_pointer);
            }
        }

        /// <summary>
        /// A zero handle gives null; otherwise a new Molecule is created on every read.
        /// </summary>
        public Molecule Molecule
        {
            get
            {
                int pointer = ProductMoleculeCouple_getMolecule(_pointer);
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
        /// Same mapping as Molecule, read from a separate patient-side getter.
        /// </summary>
        public Molecule MoleculePatient
        {
            get
            {
                int pointer = ProductMoleculeCouple_getMoleculePatient(_pointer);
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
        /// A zero handle gives null; otherwise a new Product wrapper is returned.
        /// </summary>
        public Product Product
        {
            get
            {
                int pointer = ProductMoleculeCouple_getProduct(_pointer);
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
