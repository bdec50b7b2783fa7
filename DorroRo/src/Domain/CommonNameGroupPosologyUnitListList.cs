/*
 * Wraps a native list of CommonNameGroupPosologyUnitList entries from dorroro.dll behind an int
 * handle. AbstractDalverexList receives the imported getItem, getCount and release functions, and
 * GetInstance turns an item handle into a CommonNameGroupPosologyUnitList that exposes its
 * posology units and a homogeneity flag.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupPosologyUnitListList : AbstractDalverexList<CommonNameGroupPosologyUnitList>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyUnitListList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyUnitListList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPosologyUnitListList_release(int list);

#endregion

    internal CommonNameGroupPosologyUnitListList(int pointer)
      : base(pointer, CommonNameGroupPosologyUnitListList_getItem, CommonNameGroupPosologyUnitListList_getCount, CommonNameGroupPosologyUnitListList_release)
    {
    }

    internal override CommonNameGroupPosologyUnitList GetInstance(int value)
    {
      // A new wrapper is built on each call, so results are not shared between calls.
      return new CommonNameGroupPosologyUnitList(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // The handle is released first and then set to zero, so the freed value is not kept.
      CommonNameGroupPosologyUnitListList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
