/*
 * Gathers three native lists of couple alerts for one native object: active excipient, active
 * principle and other excipient alerts. Each property calls its imported getter on every read and
 * wraps the returned handle in a new CommonNameGroupMoleculeCoupleList, so repeated reads create
 * separate list wrappers.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupMoleculeCouples : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouples_getActiveExcipientMoleculeAlerts(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouples_getActivePrincipleMoleculeAlerts(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouples_getOthersExcipientMoleculeAlerts(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupMoleculeCouples_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupMoleculeCouples(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupMoleculeCouples()
    {
      // The handle is released as held; after Dispose that value is zero.
      CommonNameGroupMoleculeCouples_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // Once the handle is set to zero, any property read afterwards passes zero to the native
      // getters.
      CommonNameGroupMoleculeCouples_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public CommonNameGroupMoleculeCoupleList ActiveExcipientMoleculeAlerts
    {
      get
      {
          // Unlike the single-item getters in CommonNameGroupMoleculeCouple, this handle is not
          // tested for zero, so the property returns a list object and never null.
          return new CommonNameGroupMoleculeCoupleList(CommonNameGroupMoleculeCouples_getActiveExcipientMoleculeAlerts(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public CommonNameGroupMoleculeCoupleList ActivePrincipleMoleculeAlerts
    {
      get
      {
          return new CommonNameGroupMoleculeCoupleList(CommonNameGroupMoleculeCouples_getActivePrincipleMoleculeAlerts(this._pointer));
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public CommonNameGroupMoleculeCoupleList OthersExcipientMoleculeAlerts
    {
      get
      {
          // Same pattern as the two alert lists above, with its own native getter.
          return new CommonNameGroupMoleculeCoupleList(CommonNameGroupMoleculeCouples_getOthersExcipientMoleculeAlerts(this._pointer));
      }
    }
  }
}
