/*
 * Presents a native list of Cim10 handles as a typed list. The base class receives the three
 * native list functions, and GetInstance wraps each item handle as a Cim10.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {
	public class Cim10List : AbstractDalverexList<Cim10> {

		[DllImport("dorroro.dll")]
		internal static extern int Cim10List_getItem(int list,int index);
		
		[DllImport("dorroro.dll")]
		internal static extern int Cim10List_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void Cim10List_release(int list);

		internal Cim10List(int pointer) : base(pointer, Cim10List_getItem, Cim10List_getCount, Cim10List_release)
		{
		}

		internal override Cim10 GetInstance(int value)
		{
			return new Cim10(value);
		}

		public void Dispose()
		{
			Cim10List_release(_pointer);
			// Zeroing the handle after release means later calls receive 0 instead of the freed
			// list.
			_pointer = 0;
		}

	}
}
