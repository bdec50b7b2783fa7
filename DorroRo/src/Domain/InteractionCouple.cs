/*
 * Wraps a native record of one interacting pair behind an integer handle, pairing side A and side
 * B, each with a drug interaction class and a product, plus the interaction id, two comment
 * strings and a severity. Every property calls dorroro.dll on the handle: object handles become
 * new wrappers, or null when the library returns 0; string pointers are copied into managed
 * strings; severity is marshaled directly as an enum. Dispose frees and zeroes the handle;
 * otherwise the finalizer frees it.
 */
using System;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class InteractionCouple : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCouple_getDrugInteractionClassA (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCouple_getDrugInteractionClassB (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCouple_getInteractionId (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern IntPtr InteractionCouple_getPrecautionComment (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCouple_getProductA (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int InteractionCouple_getProductB (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern IntPtr InteractionCouple_getRiskComment (int instance);
        /// <summary>
        /// The returned int is reinterpreted as InteractionSeverityType, so the native values must
        /// match the enum's members.
        /// </summary>
        [DllImport ("dorroro.dll")]
        internal static extern InteractionSeverityType InteractionCouple_getSeverity (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern void InteractionCouple_release(int list);


        internal InteractionCouple(int pointer) : base(pointer)
        {
        }

        ~InteractionCouple()
        {
            // If Dispose already ran, _pointer is 0 here and that is what gets passed to release.
            InteractionCouple_release(_pointer);
        }

        public void Dispose ()
        {
            InteractionCouple_release(_pointer);
            // Later reads and the finalizer's release pass 0 after this.
            _pointer = 0;
        }

        public DrugInteractionClass DrugInteractionClassA
        {
            get
            {
                // The class on side A is fetched fresh on every read; 0 means none and gives null.
                int p = InteractionCouple_getDrugInteractionClassA (_pointer);
                if (p != 0) {
                    return new DrugInteractionClass (p);
                }
                return null;
            }
        }

        public DrugInteractionClass DrugInteractionClassB
        {
            get
            {
                // Mirrors side A with the B accessor, so a couple can have one side null and the
                // other set.
                int p = InteractionCouple_getDrugInteractionClassB (_pointer);
                if (p != 0) {
                    return new DrugInteractionClass (p);
                }
                return null;
            }
        }

        public int InteractionId
        {
            get
            {
                return InteractionCouple_getInteractionId(_pointer);
            }
        }

        public string PrecautionComment
        {
            get
            {
                // A new managed copy of the ANSI text on each read; a zero pointer gives null.
                return Marshal.PtrToStringAnsi(InteractionCouple_getPrecautionComment(_pointer));
            }
        }

        public Product ProductA
        {
            get
            {
                // Each read wraps the returned product handle in a new Product; 0 means no product
                // and gives null.
                int p = InteractionCouple_getProductA (_pointer);
                if (p != 0) {
                    return new Product (p);
                }
                return null;
            }
        }

        public Product ProductB
        {
            get
            {
                // Mirrors ProductA for side B, with the same null rule for a zero handle.
                int p = InteractionCouple_getProductB (_pointer);
                if (p != 0) {
                    return new Product (p);
                }
                return null;
            }
        }

        public string RiskComment
        {
            get
            {
                // Same copy rule as PrecautionComment: a zero pointer yields null.
                return Marshal.PtrToStringAnsi(InteractionCouple_getRiskComment(_pointer));
            }
        }

        public InteractionSeverityType Severity
        {
            get
            {
                // Read directly from the library on each access; nothing is cached.
                return InteractionCouple_getSeverity(_pointer);
            }
        }
    }
}
