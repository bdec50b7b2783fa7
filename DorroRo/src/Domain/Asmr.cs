/*
 * Wraps a native Asmr record. Strings are read as ANSI text, and Degree comes back directly as an
 * AsmrDegree value. Date turns the native second count into a DateTime.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class Asmr: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern IntPtr Asmr_getComment(int instance);

    [DllImport("dorroro.dll")]
    internal static extern long Asmr_getDate(int instance);

    [DllImport("dorroro.dll")]
    internal static extern AsmrDegree Asmr_getDegree(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int Asmr_getId(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Asmr_getUrl(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void Asmr_release(int list);

    internal Asmr(int pointer): base(pointer)
    {
    }

    ~Asmr()
    {
      Asmr_release(_pointer);
    }

    public void Dispose()
    {
      Asmr_release(_pointer);
      this._pointer = 0;
    }

    public String Comment
    {
      get
      {
        return Marshal.PtrToStringAnsi(Asmr_getComment(this._pointer));
      }
    }

    public DateTime Date
    {
      get
      {
        long p = Asmr_getDate(this._pointer);
        // Zero is treated as no date. It maps to the default DateTime (0001-01-01, Kind
        // Unspecified), not to the epoch.
        if (p != 0)
        {
          // Non-zero values count seconds from 1970-01-01 UTC. For example, 86400 gives 1970-01-02
          // 00:00 with Kind Utc. Values outside DateTime's range make Add throw
          // ArgumentOutOfRangeException.
          var dateTime = new DateTime(1970, 01, 01, 0, 0, 0, DateTimeKind.Utc);
          return dateTime.Add(TimeSpan.FromSeconds(p));
        }
        else
          return new DateTime();
      }
    }

    public AsmrDegree Degree
    {
      get
      {
        return Asmr_getDegree(this._pointer);
      }
    }

    public int Id
    {
      get
      {
        return Asmr_getId(this._pointer);
      }
    }

    public String Url
    {
      get
      {
        return Marshal.PtrToStringAnsi(Asmr_getUrl(this._pointer));
      }
    }
  }
}
