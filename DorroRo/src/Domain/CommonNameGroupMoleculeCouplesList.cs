/*
 * Wraps a native list of CommonNameGroupMoleculeCouples groups from dorroro.dll behind an int
 * handle. The imported getItem, getCount and release functions go to AbstractDalverexList, and
 * GetInstance wraps each raw item handle in a CommonNameGroupMoleculeCouples, which in turn
 * exposes that item's three alert lists.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupMoleculeCouplesList : AbstractDalverexList<CommonNameGroupMoleculeCouples>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouplesList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouplesList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupMoleculeCouplesList_release(int list);

#endregion

    internal CommonNameGroupMoleculeCouplesList(int pointer)
      : base(pointer, CommonNameGroupMoleculeCouplesList_getItem, CommonNameGroupMoleculeCouplesList_getCount, CommonNameGroupMoleculeCouplesList_release)
    {
    }

    internal override CommonNameGroupMoleculeCouples GetInstance(int value)
    {
      return new CommonNameGroupMoleculeCouples(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // The list handle is released and then zeroed, so this object no longer refers to the freed
      // native list.
      CommonNameGroupMoleculeCouplesList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
