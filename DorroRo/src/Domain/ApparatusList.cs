/*
 * Typed list over a native collection of Apparatus records. The base list gets the exported item,
 * count and release functions, and GetInstance wraps a raw item handle as an Apparatus.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class ApparatusList: AbstractDalverexList<Apparatus>
  {
    [DllImport("dorroro.dll")]
    internal static extern int ApparatusList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int ApparatusList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void ApparatusList_release(int list);

    internal ApparatusList(int pointer)
      : base(pointer, new GetItemDelegate(ApparatusList_getItem), new GetCountDelegate(ApparatusList_getCount), new ReleaseDelegate(ApparatusList_release)) {}

    internal override Apparatus GetInstance(int value)
    {
      return new Apparatus(value);
    }

    public void Dispose()
    {
      ApparatusList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
