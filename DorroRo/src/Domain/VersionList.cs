/*
 * Exposes a native list of Version handles through the generic list base, giving it the native
 * item, count and release functions as delegates.
 */
using DorroRo.Domain;

using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class VersionList : AbstractDalverexList<Version>
	{
		[DllImport("dorroro.dll")]
		internal static extern int VersionList_getItem(int list, int index);

		[DllImport("dorroro.dll")]
		internal static extern int VersionList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void VersionList_release(int list);

		internal VersionList(int pointer) : base(pointer, new AbstractDalverexList<Version>.GetItemDelegate(VersionList_getItem), new AbstractDalverexList<Version>.GetCountDelegate(VersionList_getCount), new AbstractDalverexList<Version>.ReleaseDelegate(VersionList_release))
		{
		}

		internal override Version GetInstance(int value)
		{
			// Each item handle is wrapped in this namespace's Version class over the same handle,
			// not in System.Version.
			return new Version(value);
		}

		public void Dispose()
		{
			VersionList_release(_pointer);
			_pointer = 0;
		}
	}

}
