/*
 * Wraps a native list of CommonNameGroupPrecautionCim10List entries from dorroro.dll behind an int
 * handle. The imported getItem, getCount and release functions go to AbstractDalverexList, and
 * GetInstance turns an item handle into a CommonNameGroupPrecautionCim10List that exposes its
 * precaution pairs and a homogeneity flag.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupPrecautionCim10ListList : AbstractDalverexList<CommonNameGroupPrecautionCim10List>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionCim10ListList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionCim10ListList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPrecautionCim10ListList_release(int list);

#endregion

    internal CommonNameGroupPrecautionCim10ListList(int pointer)
      : base(pointer, CommonNameGroupPrecautionCim10ListList_getItem, CommonNameGroupPrecautionCim10ListList_getCount, CommonNameGroupPrecautionCim10ListList_release)
    {
    }

    internal override CommonNameGroupPrecautionCim10List GetInstance(int value)
    {
      // Every call builds a separate wrapper over the given handle.
      return new CommonNameGroupPrecautionCim10List(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // The native list is released before the handle is zeroed, since the release call needs the
      // real value.
      CommonNameGroupPrecautionCim10ListList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
