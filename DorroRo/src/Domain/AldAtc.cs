/*
 * Wraps a native record that links an Ald to an Atc and carries a HasOpinion text. The two link
 * getters wrap the child handles that dorroro.dll reports. The record's own handle is released by
 * Dispose or the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class AldAtc: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int AldAtc_getAld(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int AldAtc_getAtc(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr AldAtc_getHasOpinion(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void AldAtc_release(int list);

    internal AldAtc(int pointer): base(pointer)
    {
    }

    ~AldAtc()
    {
      AldAtc_release(_pointer);
    }

    public void Dispose()
    {
      AldAtc_release(_pointer);
      this._pointer = 0;
    }

    public Ald Ald
    {
      get
      {
        int p = AldAtc_getAld(this._pointer);
        // A zero handle means there is no linked Ald, so null is returned. Every read builds a new
        // wrapper around the handle the native call returns.
        if (p != 0)
          return new Ald(p);
        else
          return null;
      }
    }

    public Atc Atc
    {
      get
      {
        int p = AldAtc_getAtc(this._pointer);
        if (p != 0)
          return new Atc(p);
        else
          return null;
      }
    }

    public String HasOpinion
    {
      get
      {
        return Marshal.PtrToStringAnsi(AldAtc_getHasOpinion(this._pointer));
      }
    }
  }
}
