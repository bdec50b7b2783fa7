/*
 * Looks up food interactions in dorroro.dll using a handle stored by GetInstance. GetInstance must
 * be called first, because every lookup passes vapi to the native side. Searches by common-name
 * group or product return comment couples, so each hit carries the comment attached to that link,
 * while searches by id or name return bare interactions. Every method turns a zero native result
 * into null and wraps any other value as a new object that frees the native data when disposed or
 * finalized.
 */
using DorroRo;
using DorroRo.Domain;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
	public  class FoodInteractionService : AbstractDalverexService<FoodInteractionService>
	{
		private Int32 vapi;
		
		internal override FoodInteractionService GetInstance(Int32 vapi)
		{
			this.vapi = vapi;
			return this;
		}
		
		
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 FoodInteractionService_searchByCommonNameGroupId(Int32  vapi, Int32  commonNameGroupId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 FoodInteractionService_searchById(Int32  vapi, Int32  foodInteractionId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 FoodInteractionService_searchByName(Int32  vapi, [MarshalAs (UnmanagedType.LPStr)] String  name);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 FoodInteractionService_searchByProductId(Int32  vapi, Int32  productId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 FoodInteractionService_searchOneByName(Int32  vapi, [MarshalAs (UnmanagedType.LPStr)] String  name);
		
		/// <summary>
		/// Returns couples rather than plain interactions, so callers reach each interaction
		/// through FoodInteractionCommentCouple.FoodInteraction, which can itself be null.
		/// </summary>
		public  FoodInteractionCommentCoupleList SearchByCommonNameGroupId(Int32 commonNameGroupId)
		{
			Int32 funcResult;
			funcResult = FoodInteractionService_searchByCommonNameGroupId(vapi, commonNameGroupId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new FoodInteractionCommentCoupleList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  FoodInteraction SearchById(Int32 foodInteractionId)
		{
			Int32 funcResult;
			funcResult = FoodInteractionService_searchById(vapi, foodInteractionId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new FoodInteraction(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  FoodInteractionList SearchByName(String name)
		{
			Int32 funcResult;
			// The name is marshalled as an ANSI string, and zero from the native side maps to null
			// rather than an empty list.
			funcResult = FoodInteractionService_searchByName(vapi, name);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new FoodInteractionList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  FoodInteractionCommentCoupleList SearchByProductId(Int32 productId)
		{
			Int32 funcResult;
			funcResult = FoodInteractionService_searchByProductId(vapi, productId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new FoodInteractionCommentCoupleList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// SearchByName yields a list; this method instead asks the native side for one match and
		/// wraps only that handle.
		/// </summary>
		public  FoodInteraction SearchOneByName(String name)
		{
			Int32 funcResult;
			funcResult = FoodInteractionService_searchOneByName(vapi, name);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new FoodInteraction(pointer);
			}
			else
			{
				return null;
			}
		}
	}
}
