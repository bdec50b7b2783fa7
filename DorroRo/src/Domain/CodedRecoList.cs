/*
 * Presents a native list of CodedReco handles as a typed list. The base class receives the three
 * native list functions, and GetInstance turns each item handle into a CodedReco.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {
	public class CodedRecoList : AbstractDalverexList<CodedReco> {

		[DllImport("dorroro.dll")]
		internal static extern int CodedRecoList_getItem(int list,int index);
		
		[DllImport("dorroro.dll")]
		internal static extern int CodedRecoList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void CodedRecoList_release(int list);

		internal CodedRecoList(int pointer) : base(pointer, CodedRecoList_getItem, CodedRecoList_getCount, CodedRecoList_release)
		{
		}

		internal override CodedReco GetInstance(int value)
		{
			return new CodedReco(value);
		}

		public void Dispose()
		{
			CodedRecoList_release(_pointer);
			// The handle is reset to 0 after release.
			_pointer = 0;
		}

	}
}
