/*
 * Provides lookups over the native Ephmra data in dorroro.dll. Callers can move through a root,
 * parent and children structure, or search by code, id, name, pack id or product id. GetInstance
 * stores the library handle in vapi and must run before any lookup, since every method passes vapi
 * as the first native argument. Each method applies the same rule to the result: zero becomes
 * null, and any other value is wrapped as an Ephmra or EphmraList that frees the native object
 * when disposed or finalized.
 */
using DorroRo;
using DorroRo.Domain;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Services
{
	public  class EphmraService : AbstractDalverexService<EphmraService>
	{
		/// <summary>
		/// This native handle is supplied by GetInstance and stays 0 until then.
		/// </summary>
		private Int32 vapi;
		
		/// <summary>
		/// Configures this instance in place and returns it rather than a new object, so every
		/// caller that receives it shares one vapi.
		/// </summary>
		internal override EphmraService GetInstance(Int32 vapi)
		{
			this.vapi = vapi;
			return this;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_getChildren(Int32  vapi, Int32  ephmraId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_getParent(Int32  vapi, Int32  ephmraId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_getRootNode(Int32  vapi);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_searchByCode(Int32  vapi, [MarshalAs (UnmanagedType.LPStr)] String  code);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_searchById(Int32  vapi, Int32  ephmraId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_searchByName(Int32  vapi, [MarshalAs (UnmanagedType.LPStr)] String  name);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_searchByPackId(Int32  vapi, Int32  packId);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		private  static extern Int32 EphmraService_searchByProductId(Int32  vapi, Int32  productId);
		
		public  EphmraList GetChildren(Int32 ephmraId)
		{
			Int32 funcResult;
			funcResult = EphmraService_getChildren(vapi, ephmraId);
			// A native result of 0 returns null, while a result such as 57 is taken as a list
			// handle and wrapped. A nonzero handle to an empty list still yields a list, not null.
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new EphmraList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Returns a single node rather than a list, or null whenever the native call returns 0.
		/// </summary>
		public  Ephmra GetParent(Int32 ephmraId)
		{
			Int32 funcResult;
			funcResult = EphmraService_getParent(vapi, ephmraId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new Ephmra(pointer);
			}
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Takes no id; only the handle in vapi selects the root.
		/// </summary>
		public  Ephmra GetRootNode()
		{
			Int32 funcResult;
			funcResult = EphmraService_getRootNode(vapi);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new Ephmra(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  EphmraList SearchByCode(String code)
		{
			Int32 funcResult;
			// The code string is marshalled as a null-terminated ANSI copy for the duration of the
			// call; a null string is passed as a null pointer.
			funcResult = EphmraService_searchByCode(vapi, code);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new EphmraList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  Ephmra SearchById(Int32 ephmraId)
		{
			Int32 funcResult;
			funcResult = EphmraService_searchById(vapi, ephmraId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new Ephmra(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  EphmraList SearchByName(String name)
		{
			Int32 funcResult;
			funcResult = EphmraService_searchByName(vapi, name);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new EphmraList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		/// <summary>
		/// Pack and product searches return lists, so one pack or product can map to several Ephmra
		/// entries.
		/// </summary>
		public  EphmraList SearchByPackId(Int32 packId)
		{
			Int32 funcResult;
			funcResult = EphmraService_searchByPackId(vapi, packId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new EphmraList(pointer);
			}
			else
			{
				return null;
			}
		}
		
		public  EphmraList SearchByProductId(Int32 productId)
		{
			Int32 funcResult;
			funcResult = EphmraService_searchByProductId(vapi, productId);
			if (funcResult != 0)
			{
				System.Int32 pointer = funcResult;
				return new EphmraList(pointer);
			}
			else
			{
				return null;
			}
		}
	}
}
