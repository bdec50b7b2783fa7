using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Holds the dosage alerts of one common-name group, plus a flag from the library named
  /// Homogeneous.
  /// </summary>
  public class CommonNameGroupPosologyAlertList : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyAlertList_getPosologyAlerts(int instance);

    [DllImport("dorroro.dll")]
    internal static extern char CommonNameGroupPosologyAlertList_isHomogeneous(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPosologyAlertList_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupPosologyAlertList(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupPosologyAlertList()
    {
      // Runs at collection and releases the value that _pointer holds at that time.
      CommonNameGroupPosologyAlertList_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Releases the native record, then zeroes the pointer held by this wrapper.
      CommonNameGroupPosologyAlertList_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public PosologyAlertList PosologyAlerts
    {
      get
      {
          // A new PosologyAlertList wraps the returned pointer on each read, without a zero check.
          return new PosologyAlertList(CommonNameGroupPosologyAlertList_getPosologyAlerts(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public bool Homogeneous
    {
      get
      {
        // C# char is unsigned, so any non-zero value from the library reads as true and only zero
        // gives false.
        return CommonNameGroupPosologyAlertList_isHomogeneous(this._pointer) > 0;
      }
    }
  }
}
