/*
 * Typed list over a native collection of Alert records. The base list gets the exported item,
 * count and release functions, and GetInstance wraps a raw item handle as an Alert.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AlertList: AbstractDalverexList<Alert>
  {
    [DllImport("dorroro.dll")]
    internal static extern int AlertList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int AlertList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void AlertList_release(int list);

    internal AlertList(int pointer)
      : base(pointer, new GetItemDelegate(AlertList_getItem), new GetCountDelegate(AlertList_getCount), new ReleaseDelegate(AlertList_release)) {}

    internal override Alert GetInstance(int value)
    {
      return new Alert(value);
    }

    public void Dispose()
    {
      AlertList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
