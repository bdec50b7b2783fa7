using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Holds the general precautions of one common-name group, plus the library's Homogeneous flag.
  /// </summary>
  public class CommonNameGroupPrecautionList : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionList_getPrecautions(int instance);

    [DllImport("dorroro.dll")]
    internal static extern char CommonNameGroupPrecautionList_isHomogeneous(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPrecautionList_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupPrecautionList(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupPrecautionList()
    {
      // Finalizer path that releases the current value of _pointer when the object is collected.
      CommonNameGroupPrecautionList_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Releases the native record, then sets the pointer to zero.
      CommonNameGroupPrecautionList_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public PrecautionList Precautions
    {
      get
      {
          // Each read builds a new PrecautionList over the returned pointer, with no zero check.
          return new PrecautionList(CommonNameGroupPrecautionList_getPrecautions(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public bool Homogeneous
    {
      get
      {
        // Because char is unsigned, any non-zero return reads as true and only zero gives false.
        return CommonNameGroupPrecautionList_isHomogeneous(this._pointer) > 0;
      }
    }
  }
}
