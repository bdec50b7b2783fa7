/*
 * Wraps a native list of CommonNameGroupPosologyAlertList entries from dorroro.dll behind an int
 * handle. The constructor passes the imported getItem, getCount and release functions to
 * AbstractDalverexList, and GetInstance turns an item handle into a
 * CommonNameGroupPosologyAlertList wrapper, whose finalizer releases that item.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupPosologyAlertListList : AbstractDalverexList<CommonNameGroupPosologyAlertList>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyAlertListList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyAlertListList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPosologyAlertListList_release(int list);

#endregion

    internal CommonNameGroupPosologyAlertListList(int pointer)
      : base(pointer, CommonNameGroupPosologyAlertListList_getItem, CommonNameGroupPosologyAlertListList_getCount, CommonNameGroupPosologyAlertListList_release)
    {
    }

    internal override CommonNameGroupPosologyAlertList GetInstance(int value)
    {
      // Each call creates its own wrapper, so separate calls never share one object.
      return new CommonNameGroupPosologyAlertList(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // Release comes before zeroing, so the native side gets the real handle rather than zero.
      CommonNameGroupPosologyAlertListList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
