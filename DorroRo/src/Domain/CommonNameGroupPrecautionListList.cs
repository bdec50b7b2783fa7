/*
 * Wraps a native list of CommonNameGroupPrecautionList entries from dorroro.dll behind an int
 * handle. The constructor gives AbstractDalverexList the imported getItem, getCount and release
 * functions, and GetInstance turns an item handle into a CommonNameGroupPrecautionList that
 * exposes its precautions and a homogeneity flag.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupPrecautionListList : AbstractDalverexList<CommonNameGroupPrecautionList>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionListList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionListList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPrecautionListList_release(int list);

#endregion

    internal CommonNameGroupPrecautionListList(int pointer)
      : base(pointer, CommonNameGroupPrecautionListList_getItem, CommonNameGroupPrecautionListList_getCount, CommonNameGroupPrecautionListList_release)
    {
    }

    internal override CommonNameGroupPrecautionList GetInstance(int value)
    {
      // Each call makes its own wrapper, so separate calls do not share one object.
      return new CommonNameGroupPrecautionList(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // The release call uses the real handle, which is then cleared to zero.
      CommonNameGroupPrecautionListList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
