/*
 * Looks up generic groups in dorroro.dll using the handle stored in vapi by GetInstance, which
 * therefore has to be called before any search. A search by id returns one group, a search by name
 * returns a list, and a search by product returns a ProductGenericGroupList. Each method maps a
 * zero native result to null and wraps any other value.
 */
using DorroRo;
using DorroRo.Domain;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
	public  class GenericGroupService : AbstractDalverexService<GenericGroupService>
	{
		private Int32 vapi;
		
		internal override GenericGroupService GetInstance(Int32 vapi)
		{
			this.vapi = vapi;
			return this;
		}
		
		
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 GenericGroupService_searchById(Int32  vapi, Int32  genericGroupId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 GenericGroupService_searchByName(Int32  vapi, [MarshalAs (UnmanagedType.LPStr)] String  name);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 GenericGroupService_searchByProductId(Int32  vapi, Int32  productId);
		
		public  GenericGroup SearchById(Int32 genericGroupId)
		{
			Int32 funcResult;
			funcResult = GenericGroupService_searchById(vapi, genericGroupId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new GenericGroup(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  GenericGroupList SearchByName(String name)
		{
			Int32 funcResult;
			funcResult = GenericGroupService_searchByName(vapi, name);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new GenericGroupList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Returns ProductGenericGroupList instead of GenericGroupList, so the entries follow that
		/// type's shape, not the GenericGroup fields.
		/// </summary>
		public  ProductGenericGroupList SearchByProductId(Int32 productId)
		{
			Int32 funcResult;
			funcResult = GenericGroupService_searchByProductId(vapi, productId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new ProductGenericGroupList(pointer);
			}
			else
			{
				return null;
			}
		}
	}
}
