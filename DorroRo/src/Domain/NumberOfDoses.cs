/*
 * Wraps a native dosing record that groups duration ranges, a maximum absolute dose, a usual dose
 * range, alerts and routes. Each property calls dorroro.dll when read. Single records are null
 * when native code returns handle 0, while the alert and route lists are always wrapped. The
 * record's own handle is freed by Dispose or by the finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoses : DalverexBean {
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoses_getAbsoluteDurationRange(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoses_getAlerts(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoses_getMaxAbsoluteNumberOfDose(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoses_getRoutes(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoses_getUsualDurationRange(int instance);
        [DllImport ("dorroro.dll")] internal extern static int NumberOfDoses_getUsualNumberOfDoseRange(int instance);
        [DllImport ("dorroro.dll")] internal extern static void NumberOfDoses_release (int list);

        internal NumberOfDoses (int pointer) : base(pointer) {
        }

        ~NumberOfDoses () {
            NumberOfDoses_release (_pointer);
        }

        /// <summary>
        /// This releases the native record and sets the handle to 0. Objects already returned by
        /// properties keep their own handles.
        /// </summary>
        public void Dispose () {
            NumberOfDoses_release (_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// The absolute duration range is optional: handle 0 yields null.
        /// </summary>
        public DurationRange AbsoluteDurationRange { get {
                int p = NumberOfDoses_getAbsoluteDurationRange(_pointer);
                if(p != 0) {
                    return new DurationRange(p);
                }
                return null;
            }
        }

        /// <summary>
        /// This is wrapped without a zero check, so a SimplePosologyAlertList is returned for
        /// whatever handle native code gives.
        /// </summary>
        public SimplePosologyAlertList Alerts { get {
                return new SimplePosologyAlertList(NumberOfDoses_getAlerts(_pointer));
            }
        }

        /// <summary>
        /// This is null when native code returns 0, otherwise a NumberOfDose that owns the returned
        /// handle.
        /// </summary>
        public NumberOfDose MaxAbsoluteNumberOfDose { get {
                int p = NumberOfDoses_getMaxAbsoluteNumberOfDose(_pointer);
                if(p != 0) {
                    return new NumberOfDose(p);
                }
                return null;
            }
        }

        /// <summary>
        /// Like Alerts, this always returns a list wrapper, even for handle 0.
        /// </summary>
        public RouteList Routes { get {
                return new RouteList(NumberOfDoses_getRoutes(_pointer));
            }
        }

        public DurationRange UsualDurationRange { get {
                int p = NumberOfDoses_getUsualDurationRange(_pointer);
                if(p != 0) {
                    return new DurationRange(p);
                }
                return null;
            }
        }

        /// <summary>
        /// The usual dose range is optional, and its own Min and Max can each be null as well.
        /// </summary>
        public NumberOfDoseRange UsualNumberOfDoseRange { get {
                int p = NumberOfDoses_getUsualNumberOfDoseRange(_pointer);
                if(p != 0) {
                    return new NumberOfDoseRange(p);
                }
                return null;
            }
        }
    }
}
