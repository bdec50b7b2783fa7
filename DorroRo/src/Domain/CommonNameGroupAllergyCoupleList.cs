/*
 * Presents a native list of allergy-couple handles as a typed list. The base class receives the
 * native getItem, getCount and release functions for this list type. GetInstance wraps each item
 * handle it is given.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {
	public class CommonNameGroupAllergyCoupleList : AbstractDalverexList<CommonNameGroupAllergyCouple> {

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCoupleList_getItem(int list,int index);
		
		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCoupleList_getCount(int list);

		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupAllergyCoupleList_release(int list);

		internal CommonNameGroupAllergyCoupleList(int pointer) : base(pointer, CommonNameGroupAllergyCoupleList_getItem, CommonNameGroupAllergyCoupleList_getCount, CommonNameGroupAllergyCoupleList_release)
		{
		}

		internal override CommonNameGroupAllergyCouple GetInstance(int value)
		{
			return new CommonNameGroupAllergyCouple(value);
		}

		public void Dispose()
		{
			CommonNameGroupAllergyCoupleList_release(_pointer);
			// The handle is reset to 0 after the native release.
			_pointer = 0;
		}

	}
}
