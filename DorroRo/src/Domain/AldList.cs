/*
 * Typed list over a native collection of Ald records. The base list gets the exported item, count
 * and release functions, and GetInstance wraps a raw item handle as an Ald.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AldList: AbstractDalverexList<Ald>
  {
    [DllImport("dorroro.dll")]
    internal static extern int AldList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int AldList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void AldList_release(int list);

    internal AldList(int pointer)
      : base(pointer, new GetItemDelegate(AldList_getItem), new GetCountDelegate(AldList_getCount), new ReleaseDelegate(AldList_release)) {}

    internal override Ald GetInstance(int value)
    {
      return new Ald(value);
    }

    public void Dispose()
    {
      AldList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
