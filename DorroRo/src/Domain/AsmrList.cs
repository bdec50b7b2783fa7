/*
 * Typed list over a native collection of Asmr records. The base list gets the exported item, count
 * and release functions, and GetInstance wraps a raw item handle as an Asmr.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AsmrList: AbstractDalverexList<Asmr>
  {
    [DllImport("dorroro.dll")]
    internal static extern int AsmrList_getItem(int list, int index);

    [DllImport("dorroro.dll")]
    internal static extern int AsmrList_getCount(int list);

    [DllImport("dorroro.dll")]
    internal static extern void AsmrList_release(int list);

    internal AsmrList(int pointer)
      : base(pointer, new GetItemDelegate(AsmrList_getItem), new GetCountDelegate(AsmrList_getCount), new ReleaseDelegate(AsmrList_release)) {}

    internal override Asmr GetInstance(int value)
    {
      return new Asmr(value);
    }

    public void Dispose()
    {
      AsmrList_release(this._pointer);
      this._pointer = 0;
    }
  }
}
