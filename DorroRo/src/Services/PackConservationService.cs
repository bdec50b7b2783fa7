/*
 * Looks up conservation records for a pack through dorroro.dll. GetInstance stores the vapi handle
 * and returns this same object, so it has to run before any search; until then vapi is 0.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class PackConservationService : AbstractDalverexService<PackConservationService>
    {
        private int vapi;

        internal override PackConservationService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        [DllImport("dorroro.dll")]
        private static extern int PackConservationService_searchByPackId(int vapi, int packId);

        public DorroRo.Domain.PackConservationList SearchByPackId(int packId)
        {
            int __ptr = PackConservationService_searchByPackId(vapi, packId);
            // A zero handle yields null rather than an empty list.
            return __ptr == 0 ? null : new DorroRo.Domain.PackConservationList(__ptr);
        }
    }
}
