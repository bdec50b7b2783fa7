/*
 * Queries native Sfmg records and the data linked to them. The methods fetch the contraindications
 * and indication groups of an Sfmg, find Sfmg records by code, id or name, and do the reverse
 * lookup from an indication group. Each method is one dorroro.dll call carrying the vapi handle,
 * which GetInstance must set first because it is 0 until then. Native results of 0 become null,
 * and other results are wrapped in the matching domain object or list.
 */
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
    public class SfmgService : AbstractDalverexService<SfmgService>
    {
        /// <summary>
        /// Native API handle shared by all queries of this instance, and assigned only in
        /// GetInstance.
        /// </summary>
        private int vapi;

        [DllImport("dorroro.dll")]
        private static extern int SfmgService_getContraIndication(int vapi, int sfmgId);

        [DllImport("dorroro.dll")]
        private static extern int SfmgService_getIndicationGroup(int vapi, int sfmgId);

        /// <summary>
        /// The code is marshalled as a null-terminated ANSI string.
        /// </summary>
        [DllImport("dorroro.dll")]
        private static extern int SfmgService_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

        [DllImport("dorroro.dll")]
        private static extern int SfmgService_searchById(int vapi, int sfmgId);

        [DllImport("dorroro.dll")]
        private static extern int SfmgService_searchByIndicationGroupId(int vapi, int indicationGroupId);

        [DllImport("dorroro.dll")]
        private static extern int SfmgService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

        /// <summary>
        /// Stores the handle on this object and returns it, so later queries on this instance use
        /// the latest handle.
        /// </summary>
        internal override SfmgService GetInstance(int vapi)
        {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Returns the contraindications linked to the given Sfmg as a list, or null when the
        /// native call yields 0.
        /// </summary>
        public Domain.ContraIndicationList GetContraIndication(int sfmgId)
        {
            int p;

            p = SfmgService_getContraIndication(vapi, sfmgId);

            if (p != 0)
            {
                return new Domain.ContraIndicationList(p);
            }

            return null;
        }

        /// <summary>
        /// Returns the indication groups of the given Sfmg, or null.
        /// </summary>
        public Domain.IndicationGroupList GetIndicationGroup(int sfmgId)
        {
            int p;

            p = SfmgService_getIndicationGroup(vapi, sfmgId);

            if (p != 0)
            {
                return new Domain.IndicationGroupList(p);
            }

            return null;
        }

        /// <summary>
        /// A code search returns a list rather than a single record, so several matches can come
        /// back.
        /// </summary>
        public Domain.SfmgList SearchByCode(String code)
        {
            int p;

            p = SfmgService_searchByCode(vapi, code);

            if (p != 0)
            {
                return new Domain.SfmgList(p);
            }

            return null;
        }

        /// <summary>
        /// An exact id lookup that returns one Sfmg or null.
        /// </summary>
        public Domain.Sfmg SearchById(int sfmgId)
        {
            int p;

            p = SfmgService_searchById(vapi, sfmgId);

            if (p != 0)
            {
                return new Domain.Sfmg(p);
            }

            return null;
        }

        /// <summary>
        /// The reverse of GetIndicationGroup: it starts from an indication group id and returns the
        /// Sfmg records linked to it.
        /// </summary>
        public Domain.SfmgList SearchByIndicationGroupId(int indicationGroupId)
        {
            int p;

            p = SfmgService_searchByIndicationGroupId(vapi, indicationGroupId);

            if (p != 0)
            {
                return new Domain.SfmgList(p);
            }

            return null;
        }

        /// <summary>
        /// Searches by name and returns a list of matches, or null when the native call gives 0.
        /// </summary>
        public Domain.SfmgList SearchByName(String name)
        {
            int p;

            p = SfmgService_searchByName(vapi, name);

            if (p != 0)
            {
                return new Domain.SfmgList(p);
            }

            return null;
        }
    }
}
