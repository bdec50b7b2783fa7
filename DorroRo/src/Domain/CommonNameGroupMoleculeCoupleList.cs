/*
 * Wraps a native list of CommonNameGroupMoleculeCouple records from dorroro.dll, referenced by an
 * int handle. The base list receives the imported getItem, getCount and release functions, and
 * GetInstance wraps a raw item handle in a CommonNameGroupMoleculeCouple, whose finalizer releases
 * that item.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupMoleculeCoupleList : AbstractDalverexList<CommonNameGroupMoleculeCouple>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCoupleList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCoupleList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupMoleculeCoupleList_release(int list);

#endregion

    internal CommonNameGroupMoleculeCoupleList(int pointer)
      : base(pointer, CommonNameGroupMoleculeCoupleList_getItem, CommonNameGroupMoleculeCoupleList_getCount, CommonNameGroupMoleculeCoupleList_release)
    {
    }

    internal override CommonNameGroupMoleculeCouple GetInstance(int value)
    {
      // A new wrapper is made on each call, so wrappers are not shared between calls.
      return new CommonNameGroupMoleculeCouple(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // Clearing the handle after release keeps this object from holding the freed value.
      CommonNameGroupMoleculeCoupleList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
