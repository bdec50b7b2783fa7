using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Holds the Cim10 precaution pairs of one common-name group, plus the library's Homogeneous
  /// flag.
  /// </summary>
  public class CommonNameGroupPrecautionCim10List : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionCim10List_getPrecautions(int instance);

    [DllImport("dorroro.dll")]
    internal static extern char CommonNameGroupPrecautionCim10List_isHomogeneous(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPrecautionCim10List_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupPrecautionCim10List(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupPrecautionCim10List()
    {
      // Finalizer path that releases the current value of _pointer when the object is collected.
      CommonNameGroupPrecautionCim10List_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Releases the native record, then zeroes the pointer so later accessors pass zero.
      CommonNameGroupPrecautionCim10List_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public PrecautionCim10PairList Precautions
    {
      get
      {
          // Each read creates a new PrecautionCim10PairList over the returned pointer, with no
          // zero check.
          return new PrecautionCim10PairList(CommonNameGroupPrecautionCim10List_getPrecautions(this._pointer));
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
        return CommonNameGroupPrecautionCim10List_isHomogeneous(this._pointer) > 0;
      }
    }
  }
}
