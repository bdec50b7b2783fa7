using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
	/// <summary>
	/// InteractionService
	/// </summary>
	public class InteractionService : AbstractDalverexService<InteractionService>
	{
		/// <summary>
		/// Retourne l'instance de DorroRo.
		/// </summary>
		private int vapi;

		/// <summary>
		/// Every query takes the library instance handle first, then an id array together with its
		/// length, then the minimum severity.
		/// </summary>
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_getInteractionCouplesForCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, InteractionSeverityType severity);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_getInteractionCouplesForOneProductId(int vapi, int productId, int[] productIds, int nproductIds, InteractionSeverityType severity);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_getInteractionCouplesForProductIds(int vapi, int[] productIds, int nproductIds, InteractionSeverityType severity);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchByInteractionId(int vapi, int interactionId);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForCommonNameGroupId(int vapi, int commonNameGroupId, int[] commonNameGroupIds, int ncommonNameGroupIds, InteractionSeverityType severity);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, DorroRo.Domain.InteractionSeverityType severity);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForProductId(int vapi, int productId, int[] productIds, int nproductIds, InteractionSeverityType severity);
		[DllImport("dorroro.dll")]
		private static extern int InteractionService_searchInteractionCouplesForProductIds(int vapi, int[] productIds, int nproductIds, InteractionSeverityType severity);

		/// <summary>
		/// The base service calls this to attach the library instance handle. It returns this same
		/// object, so every later query runs against that handle.
		/// </summary>
		internal override InteractionService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Retourne à partir d'une liste d'identifiants de groupes de noms commun une liste d'interactions 2 à 2 entre chaque groupe de noms commun.
		/// Ni vérification de l'existence des ids, ni de ces interactions n'est effectué en base !!!
		/// </summary>
		/// <param name="commonNameGroupIds">liste d'identifiants de groupes de noms commun à qui le résultat doit contenir toute les couple de groupe de noms commun, ni même si ces identifiants sont valides ou des interactions existent.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsCommonNameGroupResult - Contient la liste des interactions entre chaque couple, donc sans doublons ex: ABBCAC (sans CBCA ou BCBA); Mais les id peuvent être renseigné 2 fois si deux interactions distinct exitent entre un couple. De plus il arrive que des interractions distincte (même sévérité) existent entre deux groupes de nom commun "A" et "B" avec des commentaire différent. Du coup dans le résultat les couples doivent être intégralement retournés. La première InteractionCommonNameGroup retournée pour le couple AB n'a pas nécessairement le plus grand niveau de sévérité (la plus grande visuellement, potentiellement mortelle comparativement aux simples précautions, différences entre ces couples). D'ailleurs les précautions et renseignements ne sont pas les mêmes pour chaque couple retourné. Donc rien se sert de tout vouloir écraser pour garder les infos de précautions; perte d'information à priori inacceptable. // De plus, les groupes de noms commons à eux même n'interagissent pas, resterait à virer les ABAA. Exemple: intérractions pour l'aspirine (A) et la kétoprofène (B) seul -> ABBCACBABCAC (la dosulépine, (C) n'est pas réf par Dalverex)</returns>
		public InteractionCommonNameGroupResult GetInteractionCouplesForCommonNameGroupIds(IEnumerable<int> commonNameGroupIds, InteractionSeverityType severity)
		{
			int p;
			
			// The sequence is copied into an array so it can be marshalled as an int[]. A null
			// sequence makes the List constructor throw ArgumentNullException. An empty one passes
			// a length of 0.
			int[] cFC__commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray(); 
			// The count is passed explicitly because the native side receives a bare pointer to
			// the array and cannot know its size.
			p = InteractionService_getInteractionCouplesForCommonNameGroupIds(this.vapi, (int[]) cFC__commonNameGroupIds, (int) cFC__commonNameGroupIds.Length, (InteractionSeverityType) severity);
			// A 0 handle from the native call is returned as null, so callers must check the
			// result for null.
			if (p != 0) {
				return new InteractionCommonNameGroupResult(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne à partir d'un id de produit, une liste d'identifiants de produits et une sévérité, une liste des produits interagissant / incompatibles avec le produit dont on a l'id en évitant les répétitions.
		/// Ni vérification de l'existence des ids, ni de ces interactions n'est effectué en base !!!
		/// </summary>
		/// <param name="productId">identifant de produit dont on souhaitent connaître les interactions/incompatibilité avec la listes idendifié par productIds.</param>
		/// <param name="productIds">liste d'identifiants de produits dont on à besoin de connaître les interactions/incompatibilités avec le produit idendifié par productId.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsResult - ? InteractionCoupleList ; Liste d'interactions entre le productId et les éléments des productIds.
		/// ><- UnkownProductInteractionList (ProductList) ; Liste des produits n'ayant pas d'interaction avec le produit de id productId.
		/// Le triple tableau de résutat de getInteractionCouple* peut contenir des interactions non citées dans la table des interactoins (il y a bien un commonNameGroup et pas qu'un classe thérapeutique) : Il s'agit de règles de précautions ex: AINS.
		/// La sortie de cette fonction ne contient rien du type produit1 - produit1 (un produit ne peut interagir avec lui même)</returns>
		public InteractionResult GetInteractionCouplesForOneProductId(int productId, IEnumerable<int> productIds, InteractionSeverityType severity)
		{
			int p;
			
			// The ids are copied into an array, and the array length is passed as nproductIds. The
			// single productId goes in its own argument.
			int[] cFC__productIds = new List<int>(productIds).ToArray(); 
			p = InteractionService_getInteractionCouplesForOneProductId(this.vapi, (int) productId, (int[]) cFC__productIds, (int) cFC__productIds.Length, (InteractionSeverityType) severity);
			// A handle of 0 gives null rather than an empty result.
			if (p != 0) {
				return new InteractionResult(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne à partir d'une liste d'identifiants de produits et une sévérité, une liste des produits interagissant / incompatibles en évitant les répétitions.
		/// Ni vérification de l'existence des ids, ni de ces interactions n'est effectué en base !!!
		/// </summary>
		/// <param name="productIds">liste d'identifiants de produits à qui les résultats doivent se restrindre à ces simples produits et ne pas être élargit aux classes thérapeutiques ou sous-stances actives des commonNameGroup.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsResult - ? InteractionCoupleList ; Liste d'interactions entre chaque id de produits qui suit attentivement les rêgles suivantes :
		/// ABBCCADBDCAC. Pas de logiques circulaire dans le résultat et pas de double infos en sortie. Contient chaque interactions distinctes. A un couple peuvent correspondre plusieurs interactions en cas de risque spécifique, les sévérités des interactions doivent être supérieure ou égal à la sévérité désirée
		///><- UnkownProductInteractionList (ProductList) ; Liste des productId pour qui il n'existe pas d'interactions</returns>
		public InteractionResult GetInteractionCouplesForProductIds(IEnumerable<int> productIds, InteractionSeverityType severity)
		{
			int p;
			
			// The ids are copied into an array so they can be marshalled. A null sequence throws
			// before any native call is made.
			int[] cFC__productIds = new List<int>(productIds).ToArray(); 
			p = InteractionService_getInteractionCouplesForProductIds(this.vapi, (int[]) cFC__productIds, (int) cFC__productIds.Length, (InteractionSeverityType) severity);
			// A handle of 0 gives null.
			if (p != 0) {
				return new InteractionResult(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne une interaction à partir de l'id de l'interaction.
		/// </summary>
		/// <param name="interactionId">Identifiant de l'interraction</param>
		/// <returns>Interaction</returns>
		public Interaction SearchByInteractionId(int interactionId)
		{
			// An id with no match shows up as a 0 handle, which is returned here as null.
			int p = InteractionService_searchByInteractionId(this.vapi, (int) interactionId);
			if (p != 0) {
				return new Interaction(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne à partir d'un id de groupe de noms commun, une liste d'identifiants de groupes de noms commun et une sévérité, une liste des groupes de noms commons interagissant / incompatibles avec le groupe de noms commun dont on a l'id en évitant les répétitions.
		/// Ni vérification de l'existence des ids n'est effectué en base !!!
		/// </summary>
		/// <param name="commonNameGroupId">identifant de groupe de noms commun dont on souhaitent connaître les interactions/incompatibilité avec la listes idendifié par commmonNameGroupIds</param>
		/// <param name="commonNameGroupIds">liste d'identifiants de groupes de noms commun à qui le résultat doit contenir toute les couple de groupe de noms commun, ni même si ces identifiants sont valides.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsCommonNameGroupResult - Contient la liste des interactions entre commonNameGroupId et chaque commonNameGroupIds sans redondances ex: A_BBCAC (redondance dans l'autre sens non autorisé: BACA). Mais les id peuvent être renseigné 2 fois si deux interactions distinct exitent entre un couple. De plus il arrive que des interractions distincte (même sévérité) existent entre deux groupes de nom commun "A" et "B" avec des commentaire différent. Du coup dans le résultat les couples doivent être intégralement retournés. La première InteractionCommonNameGroup retournée pour le couple AB n'a pas nécessairement le plus grand niveau de sévérité (la plus grande visuellement, potentiellement mortelle comparativement aux simples précaution, différences entre ces couples). D'ailleurs les précautions et renseignements ne sont pas les mêmes pour chaque couple retourné. Donc rien se sert de tout vouloir écraser pour garder les infos de précaution; perte d'information à priori inacceptable. // De plus, les groupes de noms communs à eux même n'interagissent pas, resterait à virer les ABAA. Exemple: intérractions pour l'aspirine (A) et la kétoprofène (B) seul -> AB_BCAC_BABCAC (la dosulépine (C) n'est pas réf par Dalverex)</returns>
		public InteractionCommonNameGroupResult SearchInteractionCouplesForCommonNameGroupId(int commonNameGroupId, IEnumerable<int> commonNameGroupIds, InteractionSeverityType severity)
		{
			int p;
			
			// The reference group goes in its own argument, and the other ids are passed as an
			// array with their count.
			int[] cFC__commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray(); 
			p = InteractionService_searchInteractionCouplesForCommonNameGroupId(this.vapi, (int) commonNameGroupId, (int[]) cFC__commonNameGroupIds, (int) cFC__commonNameGroupIds.Length, (InteractionSeverityType) severity);
			// A handle of 0 gives null.
			if (p != 0) {
				return new InteractionCommonNameGroupResult(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne à partir d'une liste d'identifiants de groupes de noms commun une liste d'interactions 2 à 2 entre chaque groupe de noms commun.
		/// Ni vérification de l'existence des ids n'est effectué en base !!!
		/// </summary>
		/// <param name="commonNameGroupIds">liste d'identifiants de groupes de noms commun à qui le résultat doit contenir toute les couple de groupe de noms commun, ni même si ces identifiants sont valides ou des interactions existent.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsCommonNameGroupResult - Contient la liste des interactions entre chaque couple, donc sans doublons ex: ABBCAC (sans CBCA ou BCBA); Mais les id peuvent être renseigné 2 fois si deux interactions distinct exitent entre un couple. De plus il arrive que des interractions distincte (même sévérité) existent entre deux groupes de nom commun "A" et "B" avec des commentaire différent. Du coup dans le résultat les couples doivent être intégralement retournés. La première InteractionCommonNameGroup retournée pour le couple AB n'a pas nécessairement le plus grand niveau de sévérité (la plus grande visuellement, potentiellement mortelle comparativement aux simples précautions, différences entre ces couples). D'ailleurs les précautions et renseignements ne sont pas les mêmes pour chaque couple retourné. Donc rien se sert de tout vouloir écraser pour garder les infos de précautions; perte d'information à priori inacceptable. // De plus, les groupes de noms communs à eux même n'interagissent pas, resterait à virer les ABAA. Exemple: intérractions pour l'aspirine (A) et la kétoprofène (B) seul -> ABBCACBABCAC (la dosulépine, (C) n'est pas réf par Dalverex)</returns>
		public InteractionCommonNameGroupResult SearchInteractionCouplesForCommonNameGroupIds(IEnumerable<int> commonNameGroupIds, InteractionSeverityType severity)
		{
			int p;
			
			// The ids are copied to an array, and the array and its length are passed together to
			// the native call.
			int[] cFC__commonNameGroupIds = new List<int>(commonNameGroupIds).ToArray(); 
			p = InteractionService_searchInteractionCouplesForCommonNameGroupIds(this.vapi, (int[]) cFC__commonNameGroupIds, (int) cFC__commonNameGroupIds.Length, (InteractionSeverityType) severity);
			// A handle of 0 gives null.
			if (p != 0) {
				return new InteractionCommonNameGroupResult(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne à partir d'un id de produit, une liste d'identifiants de produits et une sévérité, une liste des produits interagissant / incompatibles avec le produit dont on a l'id en évitant les répétitions.
		/// Ni vérification de l'existence des ids n'est effectué en base !!!
		/// </summary>
		/// <param name="productId">identifant de produit dont on souhaitent connaître les interactions/incompatibilité avec la listes idendifié par productIds</param>
		/// <param name="productIds">liste d'identifiants de produits dont on à besoin de connaître les interactions/incompatibilités avec le produit idendifié par productId.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsResult - ? InteractionCoupleList ; Liste d'interactions entre le productId et les éléments des productIds.
		/// ><- UnkownProductInteractionList (ProductList) ; Liste des produits n'ayant pas d'interaction avec le produit de id productId.
		/// Le triple tableau de résutat de search* peut contenir des interactions non citées dans la table des interactoins (il y a bien un commonNameGroup et pas qu'un classe thérapeutique) : Il s'agit de règles de précautions ex: AINS.
		/// La sortie de cette fonction ne contient rien du type produit1 - produit1 (un produit ne peut interagir avec lui même)</returns>
		public InteractionResult SearchInteractionCouplesForProductId(int productId, IEnumerable<int> productIds, InteractionSeverityType severity)
		{
			int p;
			
			// The ids are copied to an array, and its length is passed as nproductIds.
			int[] cFC__productIds = new List<int>(productIds).ToArray(); 
			p = InteractionService_searchInteractionCouplesForProductId(this.vapi, (int) productId, (int[]) cFC__productIds, (int) cFC__productIds.Length, (InteractionSeverityType) severity);
			// A handle of 0 gives null.
			if (p != 0) {
				return new InteractionResult(p);
			}
			return null;
		}
		
		/// <summary>
		/// Retourne à partir d'une liste d'identifiants de produits et une sévérité, une liste des produits interagissant / incompatibles en évitant les répétitions.
		/// Ni vérification de l'existence des ids n'est effectué en base !!!
		/// </summary>
		/// <param name="productIds">liste d'identifiants de produits à qui les résultats doivent se restrindre à ces simples produits et ne pas être élargit aux classes thérapeutiques ou sous-stances actives des commonNameGroup.</param>
		/// <param name="severity">sévérité minimum permettant de filtrer les interactions retournées</param>
		/// <returns>InteractionsResult - ? InteractionCoupleList ; Liste d'interactions entre chaque id de produits qui suit attentivement les rêgles suivantes :
		/// ABBCCADBDCAC. Pas de logiques circulaire dans le résultat et pas de double infos en sortie. Contient chaque interactions distinctes. A un couple peuvent correspondre plusieurs interactions en cas de risque spécifique, les sévérités des interactions doivent être supérieure ou égal à la sévérité désirée
		///><- UnkownProductInteractionList (ProductList) ; Liste des productId pour qui il n'existe pas d'interactions</returns>
		public InteractionResult SearchInteractionCouplesForProductIds(IEnumerable<int> productIds, InteractionSeverityType severity)
		{
			int p;
			
			// The ids are copied to an array for marshalling. An empty sequence sends a count of
			// 0.
			int[] cFC__productIds = new List<int>(productIds).ToArray(); 
			p = InteractionService_searchInteractionCouplesForProductIds(this.vapi, (int[]) cFC__productIds, (int) cFC__productIds.Length, (InteractionSeverityType) severity);
			// A handle of 0 gives null.
			if (p != 0) {
				return new InteractionResult(p);
			}
			return null;
		}
		
	}

} //Fin du namespace
