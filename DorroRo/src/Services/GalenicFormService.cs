/*
 * Queries galenic forms from dorroro.dll in three ways: a paged listing of all forms, a batch
 * lookup by ids and a name search. GetInstance stores the handle in vapi and has to run before any
 * of these, since each one passes it to the native call. A zero native result becomes null, and
 * any other value is wrapped in a list or paged result object.
 */
using DorroRo;
using DorroRo.Domain;
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
	public  class GalenicFormService : AbstractDalverexService<GalenicFormService>
	{
		private Int32 vapi;
		
		internal override GalenicFormService GetInstance(Int32 vapi)
		{
			this.vapi = vapi;
			return this;
		}
		
		
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 GalenicFormService_getAllGalenicForms(Int32  vapi, Int32  pageNumber, Int32  pageSize);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 GalenicFormService_searchByIds(Int32  vapi, Int32[]  galenicFormIds, Int32  ngalenicFormIds);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 GalenicFormService_searchByName(Int32  vapi, [MarshalAs (UnmanagedType.LPStr)] String  name);
		
		/// <summary>
		/// The page number and size go to the native side as given, with no range check in the
		/// wrapper.
		/// </summary>
		public  PagedResultGalenicForm GetAllGalenicForms(Int32 pageNumber, Int32 pageSize)
		{
			Int32 funcResult;
			funcResult = GalenicFormService_getAllGalenicForms(vapi, pageNumber, pageSize);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new PagedResultGalenicForm(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  GalenicFormList SearchByIds(IEnumerable<Int32> galenicFormIds)
		{
			Int32 funcResult;
			// The ids are copied into an array because the native call takes an array plus a
			// count: for ids {3, 7} it receives [3, 7] and 2. A null sequence throws
			// ArgumentNullException from the List constructor, and an empty one sends a count of
			// 0.
			Int32[]  galenicFormIdsArr = (new List<Int32>(galenicFormIds)).ToArray();
			funcResult = GalenicFormService_searchByIds(vapi, galenicFormIdsArr, galenicFormIdsArr.Length);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new GalenicFormList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  GalenicFormList SearchByName(String name)
		{
			Int32 funcResult;
			funcResult = GalenicFormService_searchByName(vapi, name);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new GalenicFormList(pointer);
			}
			else
			{
				return null;
			}
		}
	}
}
