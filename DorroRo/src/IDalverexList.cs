using System;
using System.Collections.Generic;
using System.Collections;
 
namespace DorroRo
{
	/// <summary>
	/// Interface implemented by DorroRo lists.
	/// </summary>
	/// <typeparam name="T">Type of the DorroRo.</typeparam>
	/// <seealso cref="DorroRo.Domain.DrugList"/>
	/// <seealso cref="DorroRo.Domain.DrugRouteList"/>
	/// <seealso cref="DorroRo.Domain.EmphList"/>
	/// <seealso cref="DorroRo.Domain.IndicationList"/>
	/// <seealso cref="DorroRo.Domain.InteractionList"/>
	/// <seealso cref="DorroRo.Domain.LinkList"/>
	/// <seealso cref="DorroRo.Domain.PackagingList"/>
	/// <seealso cref="DorroRo.Domain.PictogramList"/>
	/// <seealso cref="DorroRo.Domain.RecommendationList"/>
	/// <seealso cref="DorroRo.Domain.RegimenList"/>
	/// <seealso cref="DorroRo.Domain.RoutesOfAdministrationList"/>
	/// <seealso cref="DorroRo.Domain.SideEffectList"/>
	/// <seealso cref="DorroRo.Domain.SectionList"/>
	/// <seealso cref="DorroRo.Domain.IndicationGroupList"/>
	/// <seealso cref="DorroRo.Domain.SimilarsList"/>
	/// <seealso cref="DorroRo.Domain.WarningList"/>
	/// <seealso cref="DorroRo.Domain.WarningCommentCoupleList"/>
	public interface IDalverexList<T> :  IEnumerable<T>
	{
		/// <summary>
		/// Number of items in the native list, read through the count delegate.
		/// </summary>
		int Count{
			get;
		}

		/// <summary>
		/// Accède à l'instance de l'élément à l'indice spécifié par l'utilisateur.
		/// </summary>
		/// <param name="index">Indice de l'instance. Il doit être strictement positif et strictement inférieur à Count sinon 'Nothing' sera retournée.</param>
		/// <returns>Instance placée à l'indice spécifié par l'utilisateur.</returns>
		/// <seealso cref="Count"/>
		T this[int index]{
			// Out-of-range indexes return null rather than throwing. The summary says "strictly
			// positive", but index 0 is the first item.
			get;
		}
	}
}
