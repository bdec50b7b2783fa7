/*
 * Wraps three kinds of native contra-indication list objects from dorroro.dll, each paired with a
 * list-of-lists type built on AbstractDalverexList. All three beans follow one pattern. The int
 * handle in _pointer is passed to each export, list-valued properties wrap the returned int in a
 * new typed list without a zero check, and Homogeneous maps the export's char to a Boolean. They
 * differ in the tuple list type they return, and the Epp variant also exposes a MessageList. Each
 * outer list type passes its getItem, getCount and release exports to the base and wraps item
 * handles in the matching bean.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	/// <summary>
	/// Bean whose ContraIndications property yields Cim10 tuple lists; its finalizer and Dispose
	/// both call the same release export.
	/// </summary>
	public class CommonNameGroupContraIndicationCim10List : DalverexBean
	{

		internal CommonNameGroupContraIndicationCim10List(int pointer) : base(pointer)
		{ }

		/// <summary>
		/// Releases the handle held at collection time, which after Dispose is 0.
		/// </summary>
		~CommonNameGroupContraIndicationCim10List()
		{
			CommonNameGroupContraIndicationCim10List_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupContraIndicationCim10List_release(_pointer);
			// Zeroing the field means the finalizer passes 0 instead of the already released
			// handle.
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationCim10List_getContraIndications")]
		internal static extern int CommonNameGroupContraIndicationCim10List_getContraIndications(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationCim10List_isHomogeneous")]
		internal static extern char CommonNameGroupContraIndicationCim10List_isHomogeneous(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationCim10List_release")]
		internal static extern void CommonNameGroupContraIndicationCim10List_release(int list);

		public ContraIndicationTypeCim10TupleList ContraIndications
		{
			get
			{
				// There is no zero check: a zero handle from the export is still wrapped in a list
				// object rather than turned into null.
				return new ContraIndicationTypeCim10TupleList(CommonNameGroupContraIndicationCim10List_getContraIndications(_pointer));
			}
		}
		public Boolean Homogeneous
		{
			get
			{
				// Any nonzero char gives true; '\0' gives false.
				return CommonNameGroupContraIndicationCim10List_isHomogeneous(_pointer) != '\0';
			}
		}


	};

	public class CommonNameGroupContraIndicationCim10ListList : AbstractDalverexList<CommonNameGroupContraIndicationCim10List>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationCim10ListList_getItem")]
		internal static extern int CommonNameGroupContraIndicationCim10ListList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationCim10ListList_getCount")]
		internal static extern int CommonNameGroupContraIndicationCim10ListList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationCim10ListList_release")]
		internal static extern void CommonNameGroupContraIndicationCim10ListList_release(int list);

		internal CommonNameGroupContraIndicationCim10ListList(int pointer) : base(pointer, CommonNameGroupContraIndicationCim10ListList_getItem, CommonNameGroupContraIndicationCim10ListList_getCount, CommonNameGroupContraIndicationCim10ListList_release)
		{ }

		/// <summary>
		/// Turns an item handle into a bean, whose finalizer later releases that handle.
		/// </summary>
		internal override CommonNameGroupContraIndicationCim10List GetInstance(int value)
		{
			return new CommonNameGroupContraIndicationCim10List(value);
		}

		public void Dispose()
		{
			CommonNameGroupContraIndicationCim10ListList_release(_pointer);
			_pointer = 0;
		}

	}
	/// <summary>
	/// Has the same shape as the Cim10 bean, plus a Messages property; its ContraIndications wrap
	/// Epp tuple lists.
	/// </summary>
	public class CommonNameGroupContraIndicationEppList : DalverexBean
	{

		internal CommonNameGroupContraIndicationEppList(int pointer) : base(pointer)
		{ }

		~CommonNameGroupContraIndicationEppList()
		{
			CommonNameGroupContraIndicationEppList_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupContraIndicationEppList_release(_pointer);
			// Clearing the handle stops the finalizer from passing the released value again.
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppList_getContraIndications")]
		internal static extern int CommonNameGroupContraIndicationEppList_getContraIndications(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppList_getMessages")]
		internal static extern int CommonNameGroupContraIndicationEppList_getMessages(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppList_isHomogeneous")]
		internal static extern char CommonNameGroupContraIndicationEppList_isHomogeneous(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppList_release")]
		internal static extern void CommonNameGroupContraIndicationEppList_release(int list);

		public ContraIndicationTypeEppTupleList ContraIndications
		{
			get
			{
				return new ContraIndicationTypeEppTupleList(CommonNameGroupContraIndicationEppList_getContraIndications(_pointer));
			}
		}
		public MessageList Messages
		{
			get
			{
				// Like ContraIndications, this wraps the returned handle in a new MessageList on
				// every read with no zero check, so reading twice gives two wrappers.
				return new MessageList(CommonNameGroupContraIndicationEppList_getMessages(_pointer));
			}
		}
		public Boolean Homogeneous
		{
			get
			{
				// A nonzero char means true, as in the other beans.
				return CommonNameGroupContraIndicationEppList_isHomogeneous(_pointer) != '\0';
			}
		}


	};

	/// <summary>
	/// Outer list of Epp beans, wired to its own three exports.
	/// </summary>
	public class CommonNameGroupContraIndicationEppListList : AbstractDalverexList<CommonNameGroupContraIndicationEppList>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppListList_getItem")]
		internal static extern int CommonNameGroupContraIndicationEppListList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppListList_getCount")]
		internal static extern int CommonNameGroupContraIndicationEppListList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationEppListList_release")]
		internal static extern void CommonNameGroupContraIndicationEppListList_release(int list);

		internal CommonNameGroupContraIndicationEppListList(int pointer) : base(pointer, CommonNameGroupContraIndicationEppListList_getItem, CommonNameGroupContraIndicationEppListList_getCount, CommonNameGroupContraIndicationEppListList_release)
		{ }

		/// <summary>
		/// Each item handle becomes a new Epp bean that takes over releasing it.
		/// </summary>
		internal override CommonNameGroupContraIndicationEppList GetInstance(int value)
		{
			return new CommonNameGroupContraIndicationEppList(value);
		}

		public void Dispose()
		{
			CommonNameGroupContraIndicationEppListList_release(_pointer);
			_pointer = 0;
		}

	}
	/// <summary>
	/// Plain variant: ContraIndications wraps a ContraIndicationTypeCoupleList, and there is no
	/// message list.
	/// </summary>
	public class CommonNameGroupContraIndicationList : DalverexBean
	{

		internal CommonNameGroupContraIndicationList(int pointer) : base(pointer)
		{ }

		/// <summary>
		/// Releases whatever _pointer holds when collected.
		/// </summary>
		~CommonNameGroupContraIndicationList()
		{
			CommonNameGroupContraIndicationList_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupContraIndicationList_release(_pointer);
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationList_getContraIndications")]
		internal static extern int CommonNameGroupContraIndicationList_getContraIndications(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationList_isHomogeneous")]
		internal static extern char CommonNameGroupContraIndicationList_isHomogeneous(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationList_release")]
		internal static extern void CommonNameGroupContraIndicationList_release(int list);

		public ContraIndicationTypeCoupleList ContraIndications
		{
			get
			{
				// Every read calls the export again and allocates a new list wrapper around its
				// result.
				return new ContraIndicationTypeCoupleList(CommonNameGroupContraIndicationList_getContraIndications(_pointer));
			}
		}
		public Boolean Homogeneous
		{
			get
			{
				// A '\0' result gives false, and any other char gives true.
				return CommonNameGroupContraIndicationList_isHomogeneous(_pointer) != '\0';
			}
		}


	};

	public class CommonNameGroupContraIndicationListList : AbstractDalverexList<CommonNameGroupContraIndicationList>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationListList_getItem")]
		internal static extern int CommonNameGroupContraIndicationListList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationListList_getCount")]
		internal static extern int CommonNameGroupContraIndicationListList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupContraIndicationListList_release")]
		internal static extern void CommonNameGroupContraIndicationListList_release(int list);

		internal CommonNameGroupContraIndicationListList(int pointer) : base(pointer, CommonNameGroupContraIndicationListList_getItem, CommonNameGroupContraIndicationListList_getCount, CommonNameGroupContraIndicationListList_release)
		{ }

		/// <summary>
		/// Wraps each item handle in a new bean; that bean's finalizer releases it.
		/// </summary>
		internal override CommonNameGroupContraIndicationList GetInstance(int value)
		{
			return new CommonNameGroupContraIndicationList(value);
		}

		/// <summary>
		/// Releases only the outer list; beans made by GetInstance are left to their own Dispose or
		/// finalizer.
		/// </summary>
		public void Dispose()
		{
			CommonNameGroupContraIndicationListList_release(_pointer);
			_pointer = 0;
		}

	}
}
