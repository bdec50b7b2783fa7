/*
 * Wraps three kinds of native food interaction data from dorroro.dll, each with a matching list
 * type. The kinds are an interaction with an id and a name, a couple that pairs a comment string
 * with an interaction, and the lists of each. Every object keeps the handle it was built with and
 * calls an exported getter on each property read, so no value is cached on the managed side. The
 * couple's FoodInteraction property turns a nonzero handle into a fresh wrapper and a zero handle
 * into null. Each list type plugs its own item, count and release exports into the shared list
 * base.
 */
using DorroRo;
using System;
using System.Runtime.InteropServices;
namespace DorroRo.Domain
{
	public  class FoodInteraction:  DalverexBean
	{
		internal FoodInteraction(Int32 pointer) : base(pointer) {}
		~FoodInteraction()
		{
			FoodInteraction_release(_pointer);
		}
		
		public  void Dispose()
		{
			FoodInteraction_release(_pointer);
			// Zeroing the handle after release means later property reads pass 0 to the native
			// getters.
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 FoodInteraction_getId(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr FoodInteraction_getName(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void FoodInteraction_release(Int32  list);
		
		public  Int32 Id
		{
			get
			{
				return FoodInteraction_getId(_pointer);
			}
		}
		
		public  String Name
		{
			get
			{
				// The name is decoded from an ANSI string pointer; a zero pointer gives null.
				return Marshal.PtrToStringAnsi(FoodInteraction_getName(_pointer));
			}
		}
	}
	
	public  class FoodInteractionList : AbstractDalverexList<FoodInteraction>
	{
		internal FoodInteractionList(Int32 pointer) : base (pointer, new GetItemDelegate(FoodInteractionList_getItem), new GetCountDelegate(FoodInteractionList_getCount), new ReleaseDelegate(FoodInteractionList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 FoodInteractionList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 FoodInteractionList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void FoodInteractionList_release(Int32  list);
		
		internal override FoodInteraction GetInstance(Int32 value)
		{
			// Each call builds a new wrapper around the given item handle.
			return new FoodInteraction(value);
		}
		
		public  void Dispose()
		{
			FoodInteractionList_release(_pointer);
			_pointer = 0;
		}
	}
	
	/// <summary>
	/// Holds a handle to a native pairing of free text with one food interaction.
	/// FoodInteractionService returns lists of these from its product and common-name-group
	/// searches.
	/// </summary>
	public  class FoodInteractionCommentCouple:  DalverexBean
	{
		internal FoodInteractionCommentCouple(Int32 pointer) : base(pointer) {}
		~FoodInteractionCommentCouple()
		{
			FoodInteractionCommentCouple_release(_pointer);
		}
		
		public  void Dispose()
		{
			FoodInteractionCommentCouple_release(_pointer);
			_pointer = 0;
		}
		
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern IntPtr FoodInteractionCommentCouple_getComment(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 FoodInteractionCommentCouple_getFoodInteraction(Int32  instance);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void FoodInteractionCommentCouple_release(Int32  list);
		
		public  String Comment
		{
			get
			{
				return Marshal.PtrToStringAnsi(FoodInteractionCommentCouple_getComment(_pointer));
			}
		}
		
		public  FoodInteraction FoodInteraction
		{
			get
			{
				Int32 funcResult;
				// A native result of 0 means the couple has no linked interaction, so the property
				// returns null. Any other value, say 4012, is treated as a handle and wrapped.
				funcResult = FoodInteractionCommentCouple_getFoodInteraction(_pointer);
				if (funcResult != 0)
				{
					System.Int32 pointer = funcResult;
					// A new wrapper is created on every read, so reading the property twice yields
					// two distinct FoodInteraction objects over the same handle.
					return new FoodInteraction(pointer);
				}
				else
				{
					return null;
				}
			}
		}
	}
	
	public  class FoodInteractionCommentCoupleList : AbstractDalverexList<FoodInteractionCommentCouple>
	{
		internal FoodInteractionCommentCoupleList(Int32 pointer) : base (pointer, new GetItemDelegate(FoodInteractionCommentCoupleList_getItem), new GetCountDelegate(FoodInteractionCommentCoupleList_getCount), new ReleaseDelegate(FoodInteractionCommentCoupleList_release))
			{}
		
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 FoodInteractionCommentCoupleList_getItem(Int32  list, Int32 index);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern Int32 FoodInteractionCommentCoupleList_getCount(Int32  list);
		[DllImport("dorroro.dll", CallingConvention=CallingConvention.StdCall)]
		internal  static extern void FoodInteractionCommentCoupleList_release(Int32  list);
		
		internal override FoodInteractionCommentCouple GetInstance(Int32 value)
		{
			return new FoodInteractionCommentCouple(value);
		}
		
		public  void Dispose()
		{
			FoodInteractionCommentCoupleList_release(_pointer);
			_pointer = 0;
		}
	}
}
