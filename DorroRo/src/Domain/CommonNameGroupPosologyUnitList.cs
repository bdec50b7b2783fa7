using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Holds the dosage units of one common-name group, plus the library's Homogeneous flag.
  /// </summary>
  public class CommonNameGroupPosologyUnitList : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyUnitList_getPosologyUnits(int instance);

    [DllImport("dorroro.dll")]
    internal static extern char CommonNameGroupPosologyUnitList_isHomogeneous(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPosologyUnitList_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupPosologyUnitList(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupPosologyUnitList()
    {
      // Runs at collection and releases the value that _pointer holds at that time.
      CommonNameGroupPosologyUnitList_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Releases the native record, then sets the pointer to zero.
      CommonNameGroupPosologyUnitList_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public PosologyUnitList PosologyUnits
    {
      get
      {
          // Every read wraps the returned pointer in a new PosologyUnitList, without checking for
          // zero.
          return new PosologyUnitList(CommonNameGroupPosologyUnitList_getPosologyUnits(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public bool Homogeneous
    {
      get
      {
        // Any non-zero char from the library reads as true, and only zero gives false.
        return CommonNameGroupPosologyUnitList_isHomogeneous(this._pointer) > 0;
      }
    }
  }
}
