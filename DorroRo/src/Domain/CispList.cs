/*
 * Presents a native list of Cisp handles as a typed list. The base class receives the three native
 * list functions, and GetInstance wraps each item handle as a Cisp.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {
	public class CispList : AbstractDalverexList<Cisp> {

		[DllImport("dorroro.dll")]
		internal static extern int CispList_getItem(int list,int index);
		
		[DllImport("dorroro.dll")]
		internal static extern int CispList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void CispList_release(int list);

		internal CispList(int pointer) : base(pointer, CispList_getItem, CispList_getCount, CispList_release)
		{
		}

		internal override Cisp GetInstance(int value)
		{
			return new Cisp(value);
		}

		public void Dispose()
		{
			CispList_release(_pointer);
			// The handle is reset to 0 after release.
			_pointer = 0;
		}

	}
}
