/*
 * Wraps a native list of CommonNameGroupPrecautionEppList entries from dorroro.dll behind an int
 * handle. AbstractDalverexList is given the imported getItem, getCount and release functions, and
 * GetInstance turns an item handle into a CommonNameGroupPrecautionEppList that exposes its
 * messages, precaution pairs and a homogeneity flag.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupPrecautionEppListList : AbstractDalverexList<CommonNameGroupPrecautionEppList>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionEppListList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionEppListList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPrecautionEppListList_release(int list);

#endregion

    internal CommonNameGroupPrecautionEppListList(int pointer)
      : base(pointer, CommonNameGroupPrecautionEppListList_getItem, CommonNameGroupPrecautionEppListList_getCount, CommonNameGroupPrecautionEppListList_release)
    {
    }

    internal override CommonNameGroupPrecautionEppList GetInstance(int value)
    {
      // A new wrapper is created per call; wrappers are not reused.
      return new CommonNameGroupPrecautionEppList(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // After release the handle is set to zero, so this object no longer holds the freed list.
      CommonNameGroupPrecautionEppListList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
