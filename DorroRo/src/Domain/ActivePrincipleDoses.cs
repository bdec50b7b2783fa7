using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    ///<summary>
    /// Bean dalverex defini la plage d'utilisation d'un principe actif.
    ///</summary>
	public class ActivePrincipleDoses : DalverexBean
	{

        /// <summary>
        /// The handle is the owner of every sub-object that the getters below return.
        /// </summary>
        internal ActivePrincipleDoses(int pointer) : base(pointer) { }

        #region Methodes platform invoke

        ///<summary>
        /// Durée absolue minimale et maximale.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoses_getAbsoluteDurationRange(int instance);

        ///<summary>
        /// Alertes associées.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoses_getAlerts(int instance);

        ///<summary>
        /// Dose journalière max.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoses_getMaxAbsoluteActivePrincipleDose(int instance);

        ///<summary>
        /// Voies d'administration.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoses_getRoutes(int instance);

        ///<summary>
        /// Fourchette standard de dose au cours du temps.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoses_getUsualActivePrincipleDoseRange(int instance);

        ///<summary>
        /// Durée préférée de traitement selon les indications.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDoses_getUsualDurationRange(int instance);

        ///<summary>
        /// Destruction du bean.
        ///</summary>
        [DllImport("dorroro.dll")]
        internal static extern void ActivePrincipleDoses_release(int list);
        #endregion

        ///<summary>
        /// Destructeur de l'instance de la classe.
        ///</summary>
        ~ActivePrincipleDoses()
        {
            // The finalizer releases the handle whether or not Dispose has already run.
            ActivePrincipleDoses_release(_pointer);
        }

        ///<summary>
        /// Destruction du bean.
        ///</summary>
        public void Dispose()
        {
            ActivePrincipleDoses_release(_pointer);
            _pointer = 0;
        }

        #region Accesseurs
        ///<summary>
        /// Durée absolue minimale et maximale.
        ///</summary>
        public DurationRange AbsoluteDurationRange
        {
            get
            {
                // A zero handle means there is no absolute duration range, so the getter returns
                // null.
                var us = ActivePrincipleDoses_getAbsoluteDurationRange(_pointer);
                if (us != 0)
                    return new DurationRange(us);
                return null;
            }
        }

        ///<summary>
        /// Alertes associées.
        ///</summary>
        public SimplePosologyAlertList Alerts
        {
            get
            {
				// Unlike the nullable getters, a list is built even from a zero handle.
				return new SimplePosologyAlertList(ActivePrincipleDoses_getAlerts(_pointer));
            }
        }

        ///<summary>
        /// Dose journalière max.
        ///</summary>
        public ActivePrincipleDose MaxAbsoluteActivePrincipleDose
        {
            get
            {
                // A zero handle means there is no maximum dose, and the getter returns null.
                var us = ActivePrincipleDoses_getMaxAbsoluteActivePrincipleDose(_pointer);
                if (us != 0)
                    return new ActivePrincipleDose(us);
                return null;
            }
        }

        ///<summary>
        /// Voies d'administration.
        ///</summary>
        public RouteList Routes
        {
            get
            {
				// The route list is wrapped without a zero check, in the same way as Alerts.
				return new RouteList(ActivePrincipleDoses_getRoutes(_pointer));
            }
        }

        ///<summary>
        /// Fourchette standard de dose au cours du temps.
        ///</summary>
        public ActivePrincipleDoseRange UsualActivePrincipleDoseRange
        {
            get
            {
                // Each read returns a new range wrapper, or null when the handle is zero.
                var us = ActivePrincipleDoses_getUsualActivePrincipleDoseRange(_pointer);
                if (us != 0)
                    return new ActivePrincipleDoseRange(us);
                return null;
            }
        }

        ///<summary>
        /// Durée préférée de traitement selon les indications.
        ///</summary>
        public DurationRange UsualDurationRange
        {
            get
            {
                // Null when the native side returns zero, in the same way as
                // AbsoluteDurationRange.
                var us = ActivePrincipleDoses_getUsualDurationRange(_pointer);
                if (us != 0)
                    return new DurationRange(us);
                return null;
            }
        }
        #endregion
    }
}
