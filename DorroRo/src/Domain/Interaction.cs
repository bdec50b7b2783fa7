/*
 * Wraps a native interaction record between two drug interaction classes behind an integer handle.
 * Every property makes a fresh dorroro.dll call on that handle: class handles become new
 * DrugInteractionClass wrappers or null when zero, comment pointers are copied into managed
 * strings, and the severity comes back directly as an enum value. Dispose frees and zeroes the
 * handle; otherwise the finalizer frees it.
 */
using System;

using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Interaction : DalverexBean
    {
        [DllImport ("dorroro.dll")]
        internal static extern int Interaction_getDrugInteractionClass1 (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int Interaction_getDrugInteractionClass2 (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern int Interaction_getInteractionId (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern IntPtr Interaction_getPrecautionComment (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern IntPtr Interaction_getRiskComment (int instance);
        /// <summary>
        /// The native int result is marshaled straight into InteractionSeverityType, so its numeric
        /// values must line up with the enum's members.
        /// </summary>
        [DllImport ("dorroro.dll")]
        internal static extern InteractionSeverityType Interaction_getSeverity (int instance);
        [DllImport ("dorroro.dll")]
        internal static extern void Interaction_release(int list);


        internal Interaction(int pointer) : base(pointer)
        {
        }

        ~Interaction()
        {
            Interaction_release(_pointer);
        }

        public void Dispose ()
        {
            Interaction_release(_pointer);
            // Zeroing leaves later reads and the finalizer's release passing 0.
            _pointer = 0;
        }

        public DrugInteractionClass DrugInteractionClass1
        {
            get
            {
                // Each read asks the library again and wraps the result in a new object, so
                // repeated reads give distinct wrappers.
                int p = Interaction_getDrugInteractionClass1 (_pointer);
                // A zero handle means no class on this side and is returned as null.
                if (p != 0) {
                    return new DrugInteractionClass(p);
                }
                return null;
            }
        }

        public DrugInteractionClass DrugInteractionClass2
        {
            get
            {
                int p = Interaction_getDrugInteractionClass2 (_pointer);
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
                return Interaction_getInteractionId(_pointer);
            }
        }

        public string PrecautionComment
        {
            get
            {
                // The ANSI string is copied into a new managed string each time; a zero pointer
                // gives null.
                return Marshal.PtrToStringAnsi(Interaction_getPrecautionComment(_pointer));
            }
        }

        public string RiskComment
        {
            get
            {
                // Same copy rule as PrecautionComment: a zero pointer gives null.
                return Marshal.PtrToStringAnsi(Interaction_getRiskComment(_pointer));
            }
        }

        public InteractionSeverityType Severity
        {
            get
            {
                return Interaction_getSeverity(_pointer);
            }
        }
    }
}
