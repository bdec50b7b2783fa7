/*
 * Typed list over a native collection of Allergy records. The base list gets the exported item,
 * count and release functions, and GetInstance wraps a raw item handle as an Allergy.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AllergyList: AbstractDalverexList<Allergy>
  {
    [DllImport("dorroro.dll")]
    internal static extern int AllergyList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int AllergyList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void AllergyList_release(int list);

    internal AllergyList(int pointer)
      : base(pointer, new GetItemDelegate(AllergyList_getItem), new GetCountDelegate(AllergyList_getCount), new ReleaseDelegate(AllergyList_release)) {}

    internal override Allergy GetInstance(int value)
    {
      return new Allergy(value);
    }

    public void Dispose()
    {
      AllergyList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
