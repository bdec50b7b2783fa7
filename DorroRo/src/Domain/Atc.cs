/*
 * Wraps a native Atc record. Code and Name are copied out as ANSI strings, and Id and ParentId
 * come back as plain integers. The handle is released by Dispose or the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class Atc: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern IntPtr Atc_getCode(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int Atc_getId(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Atc_getName(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int Atc_getParentId(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void Atc_release(int list);

    internal Atc(int pointer): base(pointer)
    {
    }

    ~Atc()
    {
      Atc_release(_pointer);
    }

    public void Dispose()
    {
      Atc_release(_pointer);
      this._pointer = 0;
    }

    public String Code
    {
      get
      {
        // A zero native pointer gives null, not an empty string.
        return Marshal.PtrToStringAnsi(Atc_getCode(this._pointer));
      }
    }

    public int Id
    {
      get
      {
        return Atc_getId(this._pointer);
      }
    }

    public String Name
    {
      get
      {
        return Marshal.PtrToStringAnsi(Atc_getName(this._pointer));
      }
    }

    public int ParentId
    {
      get
      {
        // Only the parent's id is returned, not a wrapper, so reading it creates no extra native
        // handle.
        return Atc_getParentId(this._pointer);
      }
    }
  }
}
