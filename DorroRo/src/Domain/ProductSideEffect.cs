/*
 * Wraps native product and side-effect records from dorroro.dll in managed objects. A
 * ProductSideEffect keeps the int handle it was built with, and every property passes that handle
 * to the matching native getter. The handle is given back through ProductSideEffect_release,
 * either by Dispose or by the finalizer. ProductSideEffectList hands its native item, count and
 * release functions to AbstractDalverexList and turns each item handle into a ProductSideEffect
 * through GetInstance. Related records come back as new wrappers built on each read, and a 0
 * handle gives null.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Services;

namespace DorroRo.Domain
{
    /// <summary>
    /// Stores a product side effect that was loaded and keeps track of it as long
    /// as the object is not disposed.
    /// </summary>
    public class ProductSideEffect : DalverexBean
    {
        /// <summary>
        /// The marshaller maps the native return value straight onto the Frequency enumeration, so
        /// no conversion happens here.
        /// </summary>
        [DllImport ("dorroro.dll")]
        internal extern static Frequency ProductSideEffect_getFrequency (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int ProductSideEffect_getId (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int ProductSideEffect_getProduct (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static int ProductSideEffect_getSideEffect (int instance);
        
        [DllImport ("dorroro.dll")]
        internal extern static void ProductSideEffect_release (int list);
        
        /// <summary>
        /// The constructor is internal, so wrappers are created only inside this assembly, for
        /// example by the list's GetInstance.
        /// </summary>
        internal ProductSideEffect(int pointer) : base(pointer)
        {
        }
        
        ~ProductSideEffect ()
        {
            ProductSideEffect_release(_pointer);
        }

        /// <summary>
        /// Releases the native record now instead of waiting for the finalizer, then zeroes
        /// _pointer, so any later call passes 0 as the handle.
        /// </summary>
        public void Dispose()
        {
            ProductSideEffect_release(_pointer);
            _pointer = 0;
        }

        public Frequency Frequency {
            get {
                return ProductSideEffect_getFrequency(_pointer);
            }
        }

        public int Id {
            get {
                return ProductSideEffect_getId(_pointer);
            }
        }

        /// <summary>
        /// A 0 handle from the native getter yields null. Any other handle gets a new Product
        /// wrapper on each read, so two reads give two separate objects.
        /// </summary>
        public Product Product {
            get {
                var p = ProductSideEffect_getProduct(_pointer);
                if (p != 0) {
                    return new Product(p);
                }
                else {
                    return null;
                }
            }
        }

        public SideEffect SideEffect {
            get {
                var p = ProductSideEffect_getSideEffect(_pointer);
                if (p != 0) {
                    return new SideEffect(p);
                }
                else {
                    return null;
                }
            }
        }

    }
    
    /// <summary>
    /// Act as a list while keeping the productsideeffects instances loaded as long as the
    /// object if not disposed.
    /// /// </summary>
    public class ProductSideEffectList : AbstractDalverexList<ProductSideEffect>
    {
        [DllImport ("dorroro.dll")]
        internal extern static int ProductSideEffectList_getItem (int list, int index);
        
        [DllImport ("dorroro.dll")]
        internal extern static int ProductSideEffectList_getCount (int list);
        
        [DllImport ("dorroro.dll")]
        internal extern static void ProductSideEffectList_release (int list);
        
        /// <summary>
        /// Hands the list handle and this type's native item, count and release functions to
        /// AbstractDalverexList, so the base list works on this native list type.
        /// </summary>
        internal ProductSideEffectList(int pointer): base(pointer, ProductSideEffectList_getItem, ProductSideEffectList_getCount, ProductSideEffectList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a ProductSideEffect, which then releases that item through
        /// its own Dispose or finalizer.
        /// </summary>
        internal override ProductSideEffect GetInstance(Int32 value)
        {
            return new ProductSideEffect(value);
        }

        public void Dispose()
        {
            ProductSideEffectList_release(_pointer);
            _pointer = 0;
        }
    }
}
