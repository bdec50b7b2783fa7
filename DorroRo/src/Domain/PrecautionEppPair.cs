/*
 * Wraps one native precaution and sub-population pair held by its integer handle; each property
 * asks the library again through that handle on every read.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// <para>paire de précaution et de sous-population</para>
    /// </summary>
    public class PrecautionEppPair : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern Epp PrecautionEppPair_getEpp(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int PrecautionEppPair_getPrecaution(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void PrecautionEppPair_release(int list);
        internal PrecautionEppPair(int pointer)
            : base(pointer)
        {
        }
        /// <summary>
        /// Releases whatever handle is still held when the object is collected; after Dispose that
        /// value is 0.
        /// </summary>
        ~PrecautionEppPair()
        {
            PrecautionEppPair_release(_pointer);
        }

        /// <summary>
        /// The new modifier hides the inherited Dispose, so a call made through a DalverexBean
        /// reference runs the base member, not this one.
        /// </summary>
        new public void Dispose()
        {
            PrecautionEppPair_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// <para>recupere la sous-population de la précaution</para>
        /// </summary>
        public Epp Epp
        {
            get
            {
                // The native call's return type is Epp itself rather than an int handle, so the
                // marshalled value is returned with no zero check.
                return PrecautionEppPair_getEpp(this._pointer);
            }
        }
        /// <summary>
        /// <para>recupere la précaution</para>
        /// </summary>
        public Precaution Precaution
        {
            get
            {
                int pointer = PrecautionEppPair_getPrecaution(this._pointer);

                // A zero handle from the library means no precaution and yields null; any other
                // value is wrapped.
                if (pointer != 0)
                {
                    return new Precaution(pointer);
                }

                return null;
            }
        }
    }
}
