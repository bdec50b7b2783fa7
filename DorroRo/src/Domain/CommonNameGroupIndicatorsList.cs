/*
 * Wraps a native list of CommonNameGroupIndicators items held by dorroro.dll behind an int handle.
 * The constructor gives AbstractDalverexList the imported item, count and release functions, and
 * GetInstance turns a raw item handle into a CommonNameGroupIndicators wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupIndicatorsList : AbstractDalverexList<CommonNameGroupIndicators>
  {
#region native
    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupIndicatorsList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupIndicatorsList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupIndicatorsList_release(int list);

#endregion

    internal CommonNameGroupIndicatorsList(int pointer)
      : base(pointer, CommonNameGroupIndicatorsList_getItem, CommonNameGroupIndicatorsList_getCount, CommonNameGroupIndicatorsList_release)
    {
    }

    internal override CommonNameGroupIndicators GetInstance(int value)
    {
      // Each call builds a new wrapper, so two calls with the same handle give two distinct
      // objects.
      return new CommonNameGroupIndicators(value);
    }


    /// <summary> 
    /// Libère le natif 
    /// </summary> 
    public void Dispose()
    {
      // The native list is released first; the handle is then set to zero so this object no longer
      // holds the released value.
      CommonNameGroupIndicatorsList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
