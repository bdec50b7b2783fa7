/*
 * Wraps a native aggregate that gathers one product's related data: ATC classes, company,
 * composition, drugs, galenic form, indications and indicators. Every property hands the handle in
 * _pointer to its own exported getter. Single objects come back as null when the native handle is
 * 0; list-valued properties always wrap the returned handle in a new list object. No result is
 * cached, so repeated reads repeat the native call. Dispose or the finalizer releases the
 * aggregate through ProductFull_release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductFull : DalverexBean
    {
        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getAtcClasses(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getCompanyAgg(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getComposition(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getDrugs(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getGalenic(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getIndications(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getIndicationsNoAMM(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getIndicators(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int ProductFull_getProduct(int instance);

        [DllImport("dorroro.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern void ProductFull_release(int list);

        /// <summary>
        /// Internal; ProductFullList.GetInstance creates these from item handles.
        /// </summary>
        internal ProductFull(int pointer) : base(pointer)
        {
            /// Empty constructor
        }

        /// <summary>
        /// Releases whatever value _pointer holds when the garbage collector finalizes the object.
        /// </summary>
        ~ProductFull()
        {
            ProductFull_release(this._pointer);
        }

        /// <summary>
        /// Frees the aggregate immediately and zeroes _pointer, so any later getter call passes 0.
        /// </summary>
        public void Dispose()
        {
            ProductFull_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// List getters have no zero check, so they never return null, whatever handle comes back.
        /// </summary>
        public AtcList AtcClasses
        {
            get
            {
                return new AtcList(ProductFull_getAtcClasses(_pointer));
            }
        }

        /// <summary>
        /// Example: a return of 0 yields null, and a return of 12 yields new CompanyAgg(12).
        /// </summary>
        public CompanyAgg CompanyAgg
        {
            get
            {
                int pointer = ProductFull_getCompanyAgg(_pointer);
                if (pointer != 0)
                {
                    return new CompanyAgg(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Wraps the composition list handle without a zero check.
        /// </summary>
        public ItemCompositionsCoupleList Composition
        {
            get
            {
                return new ItemCompositionsCoupleList(ProductFull_getComposition(_pointer));
            }
        }

        /// <summary>
        /// A zero handle maps to null, and a nonzero one to a new Drugs wrapper.
        /// </summary>
        public Drugs Drugs
        {
            get
            {
                int pointer = ProductFull_getDrugs(_pointer);
                if (pointer != 0)
                {
                    return new Drugs(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// A zero handle maps to null, and a nonzero one to a new Galenic wrapper.
        /// </summary>
        public Galenic Galenic
        {
            get
            {
                int pointer = ProductFull_getGalenic(_pointer);
                if (pointer != 0)
                {
                    return new Galenic(pointer);
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// A new IndicationList is built on every read, with no null case.
        /// </summary>
        public IndicationList Indications
        {
            get
            {
                return new IndicationList(ProductFull_getIndications(_pointer));
            }
        }

        /// <summary>
        /// A separate native getter supplies this list; its items are typed indications.
        /// </summary>
        public TypedIndicationList IndicationsNoAMM
        {
            get
            {
                return new TypedIndicationList(ProductFull_getIndicationsNoAMM(_pointer));
            }
        }

        /// <summary>
        /// Builds a new IndicatorList each time it is read.
        /// </summary>
        public IndicatorList Indicators
        {
            get
            {
                return new IndicatorList(ProductFull_getIndicators(_pointer));
            }
        }

        /// <summary>
        /// A zero handle maps to null, and a nonzero one to a new Product wrapper.
        /// </summary>
        public Product Product
        {
            get
            {
                int pointer = ProductFull_getProduct(_pointer);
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
