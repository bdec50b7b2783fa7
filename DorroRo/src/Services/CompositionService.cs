namespace DorroRo.Services
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.InteropServices;
	using DorroRo.Domain;

	/// <summary>
	/// Wraps the native composition searches, each bound to the engine handle last passed to
	/// GetInstance.
	/// </summary>
	public class CompositionService : AbstractDalverexService<CompositionService>
	{
		/// <summary>
		/// Every search returns a native list handle; zero means no result and is mapped to null.
		/// </summary>
		[DllImport("dorroro.dll", EntryPoint = "CompositionService_searchByCommonNameGroupIds")]
		private static extern int CompositionService_searchByCommonNameGroupIds(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds);

		[DllImport("dorroro.dll", EntryPoint = "CompositionService_searchCompositionsByProduct")]
		private static extern int CompositionService_searchCompositionsByProduct(int vapi, int productId, SubstanceType[] substanceTypes, int nsubstanceTypes);

		[DllImport("dorroro.dll", EntryPoint = "CompositionService_searchCompositionsByProductIdAndSubstanceType")]
		private static extern int CompositionService_searchCompositionsByProductIdAndSubstanceType(int vapi, int productId, SubstanceType substanceType);

		[DllImport("dorroro.dll", EntryPoint = "CompositionService_searchCompositionsByUcdIdAndSubstanceTypes")]
		private static extern int CompositionService_searchCompositionsByUcdIdAndSubstanceTypes(int vapi, int ucdId, SubstanceType[] substanceTypes, int nsubstanceTypes);

		private Int32 vapi;

		/// <summary>
		/// Rebinds this same object to a new handle instead of creating a copy, so every holder of
		/// this instance sees the change.
		/// </summary>
		internal override CompositionService GetInstance(Int32 vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Searches composition(s) by making an intersection between the common name groups.
		/// </summary>
		/// <param name="commonNameGroupIds">The common name group ids</param>
		/// <returns>A list of common name grp composition, null if services cannot be proceed.</returns>
		public CommonNameGroupCompositionList SearchByCommonNameGroupIds(IEnumerable<int> commonNameGroupIds)
		{
			int value;
			// Copies the sequence into an array because the native side takes a raw int array plus
			// its length; a null sequence throws before the native call.
			int[] commonNameGroupIdsArray = new List<int>(commonNameGroupIds).ToArray();

			// The intersection is computed natively; an empty id array is still passed, with a
			// length of 0.
			if ((value = CompositionService_searchByCommonNameGroupIds(vapi, commonNameGroupIdsArray, commonNameGroupIdsArray.Length)) != 0)
			{
				return new CommonNameGroupCompositionList(value);
			}
			return null;
		}

		/// <summary>
		/// Searches susbtances by product id.
		/// </summary>
		/// <param name="productId">The product id</param>
		/// <param name="substanceTypes">The substances type to filter on</param>
		/// <returns>An item compositions couple list.
		/// @see ItemCompositionsCoupleList</returns>
		public ItemCompositionsCoupleList SearchCompositionsByProduct(int productId, IEnumerable<SubstanceType> substanceTypes)
		{
			int value;
			// The native call needs a contiguous array, and its length is passed alongside because
			// the array carries no size across the boundary.
			SubstanceType[] substanceTypeArray = new List<SubstanceType>(substanceTypes).ToArray();

			// A zero handle means the search could not run or found nothing, and the caller gets
			// null rather than an empty list.
			if ((value = CompositionService_searchCompositionsByProduct(vapi, productId, substanceTypeArray, substanceTypeArray.Length)) != 0)
			{
				return new ItemCompositionsCoupleList(value);
			}
			return null;
		}

		/// <summary>
		/// Searches susbtances by product id and substance type.
		/// </summary>
		/// <param name="productId">The product id</param>
		/// <param name="substanceType">The substances type to filter on</param>
		/// <returns>An item compositions couple list.
		/// @see ItemCompositionsCoupleList</returns>
		public ItemCompositionsCoupleList SearchCompositionsByProductIdAndSubstanceType(int productId, SubstanceType substanceType)
		{
			int value;

			// Single-type variant, so no array marshalling is needed.
			if ((value = CompositionService_searchCompositionsByProductIdAndSubstanceType(vapi, productId, substanceType)) != 0)
			{
				return new ItemCompositionsCoupleList(value);
			}
			return null;
		}

		/// <summary>
		/// Searches compositions by ucd id.
		/// </summary>
		/// <param name="ucdId">The ucd id</param>
		/// <param name="substanceTypes">The substances type to filter on</param>
		/// <returns>An item compositions couple list.
		/// @see ItemCompositionsCoupleList</returns>
		public ItemCompositionsCoupleList SearchCompositionsByUcdIdAndSubstanceTypes(int ucdId, IEnumerable<SubstanceType> substanceTypes)
		{
			int value;
			// Materialised once so that the array and the length passed to native code always
			// agree.
			SubstanceType[] substanceTypesArray = new List<SubstanceType>(substanceTypes).ToArray();

			// Any nonzero handle is given to the list wrapper, which then owns its release.
			if ((value = CompositionService_searchCompositionsByUcdIdAndSubstanceTypes(vapi, ucdId, substanceTypesArray, substanceTypesArray.Length)) != 0)
			{
				return new ItemCompositionsCoupleList(value);
			}
			return null;
		}

	}
}
