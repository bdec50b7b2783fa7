using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Holds the administration routes of one common-name group, plus the library's Homogeneous flag.
  /// </summary>
  public class CommonNameGroupPosologyRouteList : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPosologyRouteList_getPosologyRoutes(int instance);

    [DllImport("dorroro.dll")]
    internal static extern char CommonNameGroupPosologyRouteList_isHomogeneous(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPosologyRouteList_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupPosologyRouteList(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupPosologyRouteList()
    {
      // Finalizer path that releases the current value of _pointer when the object is collected.
      CommonNameGroupPosologyRouteList_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Releases the native record and zeroes the pointer held by this wrapper.
      CommonNameGroupPosologyRouteList_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public RouteList PosologyRoutes
    {
      get
      {
          // Each read builds a new RouteList over the returned pointer, with no zero check.
          return new RouteList(CommonNameGroupPosologyRouteList_getPosologyRoutes(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public bool Homogeneous
    {
      get
      {
        // Because char is unsigned, any non-zero return counts as true and only zero gives false.
        return CommonNameGroupPosologyRouteList_isHomogeneous(this._pointer) > 0;
      }
    }
  }
}
