/*
 * Wraps a native Apparatus record behind an integer handle. Id and Name forward the handle to
 * exported getters, and Dispose or the finalizer hands it to Apparatus_release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class Apparatus: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int Apparatus_getId(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Apparatus_getName(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void Apparatus_release(int list);

    internal Apparatus(int pointer): base(pointer)
    {
    }

    ~Apparatus()
    {
      Apparatus_release(_pointer);
    }

    public void Dispose()
    {
      Apparatus_release(_pointer);
      this._pointer = 0;
    }

    public int Id
    {
      get
      {
        return Apparatus_getId(this._pointer);
      }
    }

    public String Name
    {
      get
      {
        // Copies the ANSI text into a managed string. A zero pointer gives null.
        return Marshal.PtrToStringAnsi(Apparatus_getName(this._pointer));
      }
    }
  }
}
