/*
 * Typed list over a native collection of AldAtc records. The constructor gives the base list the
 * three exports for item lookup, count and release. GetInstance wraps a raw item handle as an
 * AldAtc.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AldAtcList: AbstractDalverexList<AldAtc>
  {
    [DllImport("dorroro.dll")]
    internal static extern int AldAtcList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int AldAtcList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void AldAtcList_release(int list);

    internal AldAtcList(int pointer)
      : base(pointer, new GetItemDelegate(AldAtcList_getItem), new GetCountDelegate(AldAtcList_getCount), new ReleaseDelegate(AldAtcList_release)) {}

    internal override AldAtc GetInstance(int value)
    {
      return new AldAtc(value);
    }

    public void Dispose()
    {
      AldAtcList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
