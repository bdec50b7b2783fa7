/*
 * Wraps a native indication-list object from dorroro.dll and a native list of those objects. The
 * bean passes the int handle in _pointer to its exports, wraps the indication handle in a new
 * IndicationList on each read and turns the homogeneity char into a Boolean. The outer list type
 * gives its three exports to AbstractDalverexList and builds beans from item handles in
 * GetInstance. Both types release their handle in Dispose and set it to zero.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class CommonNameGroupIndicationList : DalverexBean
	{

		internal CommonNameGroupIndicationList(int pointer) : base(pointer)
		{ }

		/// <summary>
		/// Runs on collection and releases the current handle, which is 0 if Dispose ran first.
		/// </summary>
		~CommonNameGroupIndicationList()
		{
			CommonNameGroupIndicationList_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupIndicationList_release(_pointer);
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupIndicationList_getIndications")]
		internal static extern int CommonNameGroupIndicationList_getIndications(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupIndicationList_isHomogeneous")]
		internal static extern char CommonNameGroupIndicationList_isHomogeneous(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupIndicationList_release")]
		internal static extern void CommonNameGroupIndicationList_release(int list);

		public IndicationList Indications
		{
			get
			{
				return new IndicationList(CommonNameGroupIndicationList_getIndications(_pointer));
			}
		}
		public Boolean Homogeneous
		{
			get
			{
				// A nonzero char is true and '\0' is false.
				return CommonNameGroupIndicationList_isHomogeneous(_pointer) != '\0';
			}
		}


	};

	public class CommonNameGroupIndicationListList : AbstractDalverexList<CommonNameGroupIndicationList>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupIndicationListList_getItem")]
		internal static extern int CommonNameGroupIndicationListList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupIndicationListList_getCount")]
		internal static extern int CommonNameGroupIndicationListList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupIndicationListList_release")]
		internal static extern void CommonNameGroupIndicationListList_release(int list);

		internal CommonNameGroupIndicationListList(int pointer) : base(pointer, CommonNameGroupIndicationListList_getItem, CommonNameGroupIndicationListList_getCount, CommonNameGroupIndicationListList_release)
		{ }

		/// <summary>
		/// Each returned bean takes its own item handle and releases it when finalized.
		/// </summary>
		internal override CommonNameGroupIndicationList GetInstance(int value)
		{
			return new CommonNameGroupIndicationList(value);
		}

		public void Dispose()
		{
			CommonNameGroupIndicationListList_release(_pointer);
			_pointer = 0;
		}

	}
}
