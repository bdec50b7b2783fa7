/*
 * Wraps a native alert record from dorroro.dll. Text fields are copied out as ANSI strings, and
 * the severity comes back as a SeverityLevel value straight from the export. The reference and
 * related-element collections come back as list wrappers over child handles. Dispose or the
 * finalizer passes the handle to Alert_release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class Alert: DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern IntPtr Alert_getComment(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int Alert_getReferenceList(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int Alert_getRelatedElementList(int instance);

    /// <summary>
    /// The enum is returned by value from the native call, so its underlying numbers have to match
    /// the values the native side returns.
    /// </summary>
    [DllImport("dorroro.dll")]
    internal static extern SeverityLevel Alert_getSeverity(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Alert_getTitle(int instance);

    [DllImport("dorroro.dll")]
    internal static extern IntPtr Alert_getType(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void Alert_release(int list);

    internal Alert(int pointer): base(pointer)
    {
    }

    ~Alert()
    {
      Alert_release(_pointer);
    }

    public void Dispose()
    {
      Alert_release(_pointer);
      this._pointer = 0;
    }

    public String Comment
    {
      get
      {
        return Marshal.PtrToStringAnsi(Alert_getComment(this._pointer));
      }
    }

    public ReferenceList ReferenceList
    {
      get
      {
        // Wrapped without a zero check, so a new ReferenceList object is built on every read, even
        // when the native side returns zero.
        return new ReferenceList(Alert_getReferenceList(this._pointer));
      }
    }

    public RelatedElementList RelatedElementList
    {
      get
      {
        return new RelatedElementList(Alert_getRelatedElementList(this._pointer));
      }
    }

    public SeverityLevel Severity
    {
      get
      {
        return Alert_getSeverity(this._pointer);
      }
    }

    public String Title
    {
      get
      {
        return Marshal.PtrToStringAnsi(Alert_getTitle(this._pointer));
      }
    }

    public String Type
    {
      get
      {
        return Marshal.PtrToStringAnsi(Alert_getType(this._pointer));
      }
    }
  }
}
