using System;
using System.Runtime.InteropServices;

namespace DorroRo.Services
{
	/// <summary>
	/// Service for Warnings
	/// This class cannot be instanciated. Remark that the API is programmed with singleton pattern.
	/// Accessing the service should always be done by the <see cref="DorroRo.DorroRo.GetService<WarningService>()"/> method.
	/// </summary>
	public class WarningService : AbstractDalverexService<WarningService>
	{
		/// <summary>
		/// Native API handle. It stays 0 until GetInstance sets it, and every search passes it to
		/// the library.
		/// </summary>
		private int vapi;

		#region Attributs and methods provided by the API

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		private static extern int WarningService_searchByCommonNameGroupId(
			int vapi,
			int commonNameGroupId);
		
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		private static extern int WarningService_searchById(
			int vapi,
			int warningId);
		
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		private static extern int WarningService_searchByName(
			int vapi,
			[MarshalAs(UnmanagedType.LPStr)]String name);
		
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		private static extern int WarningService_searchByProductId(
			int vapi,
			int productId);
		#endregion

		#region Special methods

		/// <summary>
		/// Crée une instance du service.
		/// Cette méthode ne doit pas être appelée directement.
		/// Pour récupérer une instance du service, appeler la méthode <see cref="DorroRo.DorroRo.GetService<T>()"/>	passer en paramètre la demande d'une instance de ce type de service.
		/// </summary>
		/// <param name="vapi">Pointeur vers l'instance de l'API accédée.</param>
		/// <returns>Instance du service demandé </returns>
		/// <seealso cref="DorroRo.DorroRo.GetService<T>()"/>
		internal override WarningService GetInstance(int vapi)
		{
			// The service stores the handle and returns itself, so the single instance keeps the
			// last handle it received.
			this.vapi = vapi;
			return this;
		}
		#endregion

		#region Domain methods

		/// <summary>
		/// <para>Récupère la liste des mises en gardes par nom de spécialité.</para>
		/// </summary>
		/// <param name="commonNameGroupId"><para>Id de la spécialité recherchée</para></param>
		public Domain.CommonNameGroupWarningList SearchByCommonNameGroupId(
			int commonNameGroupId)
		{
			int pointer = WarningService_searchByCommonNameGroupId(vapi, commonNameGroupId);

			// A handle of 0 means no result, and the method returns null rather than an empty
			// list.
			if (pointer != 0)
				return new Domain.CommonNameGroupWarningList(pointer);
			else
				return null;
		}

		/// <summary>
		/// <para>Récupère une mise en garde par son identifiant</para>
		/// </summary>
		/// <param name="warningId"><para>id de la mise en garde recherchée</para></param>
		public Domain.Warning SearchById(
			int warningId)
		{
			// Returns a single Warning, or null when the id is not found.
			int pointer = WarningService_searchById(vapi, warningId);

			if (pointer != 0)
				return new Domain.Warning(pointer);
			else
				return null;
		}

		/// <summary>
		/// <para>Récupère une mise en garde par son libellé</para>
		/// </summary>
		/// <param name="name"><para>libellé de la mise en garde recherchée</para></param>
		public Domain.WarningList SearchByName(
			String name)
		{
			// Despite the summary, a name can match several warnings, so the result is a list.
			int pointer = WarningService_searchByName(vapi, name);

			if (pointer != 0)
				return new Domain.WarningList(pointer);
			else
				return null;
		}

		/// <summary>
		/// <para>Récupère la liste des mises en gardes par produit</para>
		/// </summary>
		/// <param name="productId"><para>Id du produit</para></param>
		public Domain.WarningCommentCoupleList SearchByProductId(
			int productId)
		{
			// Each item couples a comment with its Warning. Disposing the list destroys the items.
			int pointer = WarningService_searchByProductId(vapi, productId);

			if (pointer != 0)
				return new Domain.WarningCommentCoupleList(pointer);
			else
				return null;
		}
		#endregion
	}
}
