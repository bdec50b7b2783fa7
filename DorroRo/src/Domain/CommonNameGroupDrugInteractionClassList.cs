/*
 * Wraps a native drug-interaction-class list object from dorroro.dll and a native list of such
 * objects. The bean passes its int handle in _pointer to each export. DrugInteractionClassList
 * wraps the returned handle in a new DrugInteractionClassList on every read, and Homogeneous
 * reports whether the export's char result is nonzero. The outer list type hands its getItem,
 * getCount and release exports to AbstractDalverexList and makes beans from item handles in
 * GetInstance.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class CommonNameGroupDrugInteractionClassList : DalverexBean
	{

		internal CommonNameGroupDrugInteractionClassList(int pointer) : base(pointer)
		{ }

		/// <summary>
		/// Releases the handle held at collection time; after Dispose that value is 0.
		/// </summary>
		~CommonNameGroupDrugInteractionClassList()
		{
			CommonNameGroupDrugInteractionClassList_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupDrugInteractionClassList_release(_pointer);
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupDrugInteractionClassList_getDrugInteractionClassList")]
		internal static extern int CommonNameGroupDrugInteractionClassList_getDrugInteractionClassList(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupDrugInteractionClassList_isHomogeneous")]
		internal static extern char CommonNameGroupDrugInteractionClassList_isHomogeneous(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupDrugInteractionClassList_release")]
		internal static extern void CommonNameGroupDrugInteractionClassList_release(int list);

		public DrugInteractionClassList DrugInteractionClassList
		{
			get
			{
				// There is no zero check on the returned handle, unlike the null-returning object
				// properties of CommonNameGroupComposition, so this never yields null.
				return new DrugInteractionClassList(CommonNameGroupDrugInteractionClassList_getDrugInteractionClassList(_pointer));
			}
		}
		public Boolean Homogeneous
		{
			get
			{
				// '\0' maps to false and every other char to true.
				return CommonNameGroupDrugInteractionClassList_isHomogeneous(_pointer) != '\0';
			}
		}


	};

	public class CommonNameGroupDrugInteractionClassListList : AbstractDalverexList<CommonNameGroupDrugInteractionClassList>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupDrugInteractionClassListList_getItem")]
		internal static extern int CommonNameGroupDrugInteractionClassListList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupDrugInteractionClassListList_getCount")]
		internal static extern int CommonNameGroupDrugInteractionClassListList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupDrugInteractionClassListList_release")]
		internal static extern void CommonNameGroupDrugInteractionClassListList_release(int list);

		internal CommonNameGroupDrugInteractionClassListList(int pointer) : base(pointer, CommonNameGroupDrugInteractionClassListList_getItem, CommonNameGroupDrugInteractionClassListList_getCount, CommonNameGroupDrugInteractionClassListList_release)
		{ }

		/// <summary>
		/// Each item handle becomes a bean whose finalizer releases it.
		/// </summary>
		internal override CommonNameGroupDrugInteractionClassList GetInstance(int value)
		{
			return new CommonNameGroupDrugInteractionClassList(value);
		}

		/// <summary>
		/// Releases only the outer list and clears its handle.
		/// </summary>
		public void Dispose()
		{
			CommonNameGroupDrugInteractionClassListList_release(_pointer);
			_pointer = 0;
		}

	}
}
