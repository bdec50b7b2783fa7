/*
 * Wraps a native list of CommonNameGroupPosologyRouteList entries from dorroro.dll behind an int
 * handle. AbstractDalverexList gets the imported getItem, getCount and release functions, and
 * GetInstance turns an item handle into a CommonNameGroupPosologyRouteList that exposes its routes
 * and a homogeneity flag.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupPosologyRouteListList : AbstractDalverexList<CommonNameGroupPosologyRouteList>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyRouteListList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyRouteListList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPosologyRouteListList_release(int list);

#endregion

    internal CommonNameGroupPosologyRouteListList(int pointer)
      : base(pointer, CommonNameGroupPosologyRouteListList_getItem, CommonNameGroupPosologyRouteListList_getCount, CommonNameGroupPosologyRouteListList_release)
    {
    }

    internal override CommonNameGroupPosologyRouteList GetInstance(int value)
    {
      // A fresh wrapper is made for every handle passed in; none is cached.
      return new CommonNameGroupPosologyRouteList(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // After release the handle is zeroed so this object stops holding the freed native list.
      CommonNameGroupPosologyRouteListList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
