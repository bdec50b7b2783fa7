using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Wraps one native indicators record for a group of common names. It holds the native pointer
  /// and frees it through CommonNameGroupIndicators_release on Dispose or finalization.
  /// </summary>
  public class CommonNameGroupIndicators : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupIndicators_getCommonNameGroup(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupIndicators_getIndicators(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupIndicators_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupIndicators(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupIndicators()
    {
      // Runs on the finalizer thread when the object is collected. It releases whatever value
      // _pointer holds at that time.
      CommonNameGroupIndicators_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Frees the native record, then sets the pointer to zero, so any later accessor passes zero
      // to the library.
      CommonNameGroupIndicators_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public CommonNameGroup CommonNameGroup
    {
      get
      {
        // A zero return means the record has no group, and the property then yields null instead
        // of a wrapper.
        int p = CommonNameGroupIndicators_getCommonNameGroup(this._pointer);
        if (p != 0)
          return new CommonNameGroup(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public IndicatorList Indicators
    {
      get
      {
          // Each read builds a new IndicatorList over the returned value, with no zero check,
          // unlike CommonNameGroup above.
          return new IndicatorList(CommonNameGroupIndicators_getIndicators(this._pointer));
      }
    }
  }
}
