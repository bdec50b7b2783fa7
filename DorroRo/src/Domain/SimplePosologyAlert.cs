/*
 * Wraps a native posology-alert record that links an Indication to a Message. Each property
 * fetches the linked handle from dorroro.dll, returns null for 0 and otherwise a newly built
 * wrapper. The native record is released on Dispose or when the wrapper is finalized.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SimplePosologyAlert : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int SimplePosologyAlert_getIndication(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int SimplePosologyAlert_getPosologyAlert(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void SimplePosologyAlert_release(int list);


        internal SimplePosologyAlert(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// Finalization releases the native record with the handle held at that moment.
        /// </summary>
        ~SimplePosologyAlert()
        {
            SimplePosologyAlert_release(_pointer);
        }

        /// <summary>
        /// Releases the native record immediately and sets the handle to 0.
        /// </summary>
        public void Dispose()
        {
            SimplePosologyAlert_release(_pointer);
            _pointer = 0;
        }

		public Indication Indication
		{
			get
			{
									// A new Indication wrapper is built on every read, and a zero
									// handle becomes null.
									int p = SimplePosologyAlert_getIndication(_pointer);

									if (p != 0)
									{
										return new Indication(p);
									}

									return null;
							}
		}

		public Message PosologyAlert
		{
			get
			{
									// Works the same way as Indication, but wraps the native
									// handle as a Message.
									int p = SimplePosologyAlert_getPosologyAlert(_pointer);

									if (p != 0)
									{
										return new Message(p);
									}

									return null;
							}
		}

    }
}
