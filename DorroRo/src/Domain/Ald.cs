/*
 * Wraps a native Ald record from dorroro.dll behind an integer handle. Id and Name pass that
 * handle to exported getters, and Dispose or the finalizer hands it to Ald_release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class Ald: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int Ald_getId(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Ald_getName(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void Ald_release(int list);

    internal Ald(int pointer): base(pointer)
    {
    }

    ~Ald()
    {
      Ald_release(_pointer);
    }

    public void Dispose()
    {
      Ald_release(_pointer);
      this._pointer = 0;
    }

    public int Id
    {
      get
      {
        return Ald_getId(this._pointer);
      }
    }

    public String Name
    {
      get
      {
        // Copies the native ANSI text into a managed string. A zero pointer yields null.
        return Marshal.PtrToStringAnsi(Ald_getName(this._pointer));
      }
    }
  }
}
