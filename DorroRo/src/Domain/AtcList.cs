/*
 * Typed list over a native collection of Atc records. The base list gets the exported item, count
 * and release functions, and GetInstance wraps a raw item handle as an Atc.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AtcList: AbstractDalverexList<Atc>
  {
    [DllImport("dorroro.dll")]
    internal static extern int AtcList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int AtcList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void AtcList_release(int list);

    internal AtcList(int pointer)
      : base(pointer, new GetItemDelegate(AtcList_getItem), new GetCountDelegate(AtcList_getCount), new ReleaseDelegate(AtcList_release)) {}

    internal override Atc GetInstance(int value)
    {
      return new Atc(value);
    }

    public void Dispose()
    {
      AtcList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
