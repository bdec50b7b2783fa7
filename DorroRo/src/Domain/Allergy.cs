/*
 * Wraps a native Allergy record behind an integer handle. Id and Name forward the handle to
 * exported getters, and Dispose or the finalizer hands it to Allergy_release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class Allergy: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int Allergy_getId(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Allergy_getName(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void Allergy_release(int list);

    internal Allergy(int pointer): base(pointer)
    {
    }

    ~Allergy()
    {
      Allergy_release(_pointer);
    }

    public void Dispose()
    {
      Allergy_release(_pointer);
      this._pointer = 0;
    }

    public int Id
    {
      get
      {
        return Allergy_getId(this._pointer);
      }
    }

    public String Name
    {
      get
      {
        // Null when the native name pointer is zero.
        return Marshal.PtrToStringAnsi(Allergy_getName(this._pointer));
      }
    }
  }
}
