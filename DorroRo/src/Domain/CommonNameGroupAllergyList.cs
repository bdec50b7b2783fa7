/*
 * Wraps a native allergy-list object and a native list of those objects, both addressed by the int
 * handle in _pointer and served by dorroro.dll exports. Allergies wraps the returned handle in a
 * new AllergyList on each read, and Homogeneous turns the export's char result into a Boolean. The
 * outer list type gives its three exports to AbstractDalverexList and builds each item through
 * GetInstance.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class CommonNameGroupAllergyList : DalverexBean
	{

		internal CommonNameGroupAllergyList(int pointer) : base(pointer)
		{ }

		/// <summary>
		/// Releases the handle held at collection time; after Dispose that value is 0.
		/// </summary>
		~CommonNameGroupAllergyList()
		{
			CommonNameGroupAllergyList_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupAllergyList_release(_pointer);
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyList_getAllergies")]
		internal static extern int CommonNameGroupAllergyList_getAllergies(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyList_isHomogeneous")]
		internal static extern char CommonNameGroupAllergyList_isHomogeneous(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyList_release")]
		internal static extern void CommonNameGroupAllergyList_release(int list);

		public AllergyList Allergies
		{
			get
			{
				return new AllergyList(CommonNameGroupAllergyList_getAllergies(_pointer));
			}
		}
		public Boolean Homogeneous
		{
			get
			{
				return CommonNameGroupAllergyList_isHomogeneous(_pointer) != '\0';
			}
		}


	};

	public class CommonNameGroupAllergyListList : AbstractDalverexList<CommonNameGroupAllergyList>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyListList_getItem")]
		internal static extern int CommonNameGroupAllergyListList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyListList_getCount")]
		internal static extern int CommonNameGroupAllergyListList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyListList_release")]
		internal static extern void CommonNameGroupAllergyListList_release(int list);

		internal CommonNameGroupAllergyListList(int pointer) : base(pointer, CommonNameGroupAllergyListList_getItem, CommonNameGroupAllergyListList_getCount, CommonNameGroupAllergyListList_release)
		{ }

		/// <summary>
		/// Each item returned becomes a bean whose finalizer releases the item handle.
		/// </summary>
		internal override CommonNameGroupAllergyList GetInstance(int value)
		{
			return new CommonNameGroupAllergyList(value);
		}

		public void Dispose()
		{
			CommonNameGroupAllergyListList_release(_pointer);
			_pointer = 0;
		}

	}
}
