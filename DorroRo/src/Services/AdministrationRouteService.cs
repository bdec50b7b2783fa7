using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;
using DorroRo;
using System.Collections.Generic;


namespace DorroRo.Services
{
	/// <summary>
	/// Service de recherche des routes d'administration.
	/// </summary>
	public class AdministrationRouteService : AbstractDalverexService<AdministrationRouteService>
	{

		/// <summary>
		/// API instance set by GetInstance; it stays zero until the service has been obtained
		/// through ProductLine.GetService.
		/// </summary>
		private int vapi;

		/// <summary>
		/// Récuperation de toutes les routes.
		/// </summary>
		/// <param name="pageNumber">
		/// A <see cref="System.Int32"/>
		/// </param>
		/// <param name="pageSize">
		/// A <see cref="System.Int32"/>
		/// </param>
		/// <returns>
		/// A <see cref="DorroRo.Domain.PagedResultRoute"/>
		/// </returns>
		[DllImport("dorroro.dll")]
        private static extern int AdministrationRouteService_getAllRoutes(int vapi, int pageNumber, int pageSize);

		/// <summary>
		/// Methode recupere les routes avec leur identifiant.
		/// </summary>
		/// <returns>
		/// A <see cref="DorroRo.Domain.RouteList"/>
		/// </returns>
		[DllImport("dorroro.dll")]
        private static extern int AdministrationRouteService_searchByIds(int vapi, int[] routeIds, int nrouteIds);

		/// <summary>
		/// Methode de recherche par le nom des routes.
		/// </summary>
		/// <param name="name">
		/// A <see cref="System.String"/>
		/// </param>
		/// <returns>
		/// A <see cref="DorroRo.Domain.RouteList"/>
		/// </returns>
		[DllImport("dorroro.dll")]
        private static extern int AdministrationRouteService_searchByName(int vapi, 
			[MarshalAs(UnmanagedType.LPStr)] String name);

		/// <summary>
		/// Recupère la donnée DALVEREX @see RouteService.
		/// </summary>
		/// <param name="vapi">Instance de DorroRo</param> 
		/// <returns>The instance.</returns>
		internal override AdministrationRouteService GetInstance (int vapi) {
			// Binds this new service to the API instance of the product line and returns the same
			// object.
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Récupère la liste des voies d'administration.
		/// </summary>
		/// <param name="pageNumber">Numéro de la page.</param>
		/// <param name="pageSize">Nombre d'éléments par page.</param>
		/// <returns>Un résultat de recherche.</returns>
		public PagedResultRoute GetAllRoutes(int pageNumber, int pageSize) {
			// A zero result means no result page, and the method returns null.
			var pr = AdministrationRouteService_getAllRoutes(vapi, pageNumber, pageSize);
			if (pr != 0)
				return new PagedResultRoute(pr);
			return null;
		}

		/// <summary>
		/// Recherche des voies d'administration par identifiant.
		/// </summary>
		/// <param name="routeIds">Identifiants des voies recherchées.</param>
		/// <returns>Les voies d'administration.</returns>
		public RouteList SearchByIds(IEnumerable<int> routeIds) {
			// The ids are copied into an array so that they can be sent with their count; a null
			// argument throws here.
			int[] iRouteIDs = new List<int> (routeIds).ToArray ();
			// An empty array sends zero as the count.
			var rl = AdministrationRouteService_searchByIds(vapi, iRouteIDs, iRouteIDs.Length);
			if (rl != 0)
				return new RouteList(rl);
			return null;
		}

		/// <summary>
		/// Recherche les voies par nom.
		/// </summary>
		/// <param name="name">Nom de la, ou des voies recherchées.</param>
		/// <returns>Les voies d'administration.</returns>
		public RouteList SearchByName(string name) {
			// The name is sent as an ANSI string; a zero result returns null.
			var rl = AdministrationRouteService_searchByName(vapi, name);
			if (rl != 0)
				return new RouteList(rl);
			return null;
		}

	}
}
