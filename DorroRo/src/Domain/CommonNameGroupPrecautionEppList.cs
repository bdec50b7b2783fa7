using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  /// <summary>
  /// Holds the Epp precaution pairs and messages of one common-name group, plus the library's
  /// Homogeneous flag.
  /// </summary>
  public class CommonNameGroupPrecautionEppList : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionEppList_getMessages(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupPrecautionEppList_getPrecautions(int instance);

    [DllImport("dorroro.dll")]
    internal static extern char CommonNameGroupPrecautionEppList_isHomogeneous(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupPrecautionEppList_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupPrecautionEppList(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupPrecautionEppList()
    {
      // Runs at collection and releases the value that _pointer holds at that time.
      CommonNameGroupPrecautionEppList_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Releases the native record and zeroes the pointer held by this wrapper.
      CommonNameGroupPrecautionEppList_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public MessageList Messages
    {
      get
      {
          // Every read wraps the returned pointer in a new MessageList, without checking for zero.
          return new MessageList(CommonNameGroupPrecautionEppList_getMessages(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public PrecautionEppPairList Precautions
    {
      get
      {
          // Every read wraps the returned pointer in a new PrecautionEppPairList, also without a
          // zero check.
          return new PrecautionEppPairList(CommonNameGroupPrecautionEppList_getPrecautions(this._pointer));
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
        return CommonNameGroupPrecautionEppList_isHomogeneous(this._pointer) > 0;
      }
    }
  }
}
