/*
 * Presents one native couple record from dorroro.dll, identified by an int handle, as typed
 * properties. Each getter calls its imported function on every read, so nothing is cached and each
 * read returns a fresh wrapper. Linked objects (allergies, common name group, molecules) map a
 * zero handle to null, while Type comes straight from the native call as a SubstanceType. Release
 * happens either through Dispose or through the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class CommonNameGroupMoleculeCouple : DalverexBean
  {
#region native

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouple_getAllergy(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouple_getAllergyLinked(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouple_getAllergyPatient(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouple_getCommonNameGroup(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouple_getMolecule(int instance);

    [DllImport("dorroro.dll")]
    internal static extern int CommonNameGroupMoleculeCouple_getMoleculePatient(int instance);

    /// <summary>
    /// The native return is marshalled directly as the SubstanceType enum, so its underlying values
    /// have to line up with what the native function returns.
    /// </summary>
    [DllImport("dorroro.dll")]
    internal static extern SubstanceType CommonNameGroupMoleculeCouple_getType(int instance);

    [DllImport("dorroro.dll")]
    internal static extern void CommonNameGroupMoleculeCouple_release(int list);
    
#endregion

    ///<summary>
    /// Constructeur
    ///<param name="pointer">pointeur du natif</param>
    internal CommonNameGroupMoleculeCouple(int pointer)
      : base(pointer)
    {
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    ~CommonNameGroupMoleculeCouple()
    {
      // The finalizer passes whatever handle the object holds at that moment, which is zero if
      // Dispose already ran.
      CommonNameGroupMoleculeCouple_release(this._pointer);
    }

    ///<summary>
    /// Libère le native
    ///</summary>
    public void Dispose()
    {
      // The release call comes before clearing the handle, since clearing first would send zero
      // instead of the real handle.
      CommonNameGroupMoleculeCouple_release(this._pointer);
      this._pointer = 0;
    }

    //FIELDS

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public Allergy Allergy
    {
      get
      {
        // This same rule holds for every object-valued property here: for example, a native result
        // of 0 gives null, while a nonzero result such as 42 gives new Allergy(42).
        int p = CommonNameGroupMoleculeCouple_getAllergy(this._pointer);
        if (p != 0)
          return new Allergy(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public Allergy AllergyLinked
    {
      get
      {
        // AllergyLinked and AllergyPatient come from separate native getters yet yield the same
        // Allergy type, so callers tell them apart only by the property they read.
        int p = CommonNameGroupMoleculeCouple_getAllergyLinked(this._pointer);
        if (p != 0)
          return new Allergy(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public Allergy AllergyPatient
    {
      get
      {
        int p = CommonNameGroupMoleculeCouple_getAllergyPatient(this._pointer);
        if (p != 0)
          return new Allergy(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public CommonNameGroup CommonNameGroup
    {
      get
      {
        int p = CommonNameGroupMoleculeCouple_getCommonNameGroup(this._pointer);
        if (p != 0)
          return new CommonNameGroup(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public Molecule Molecule
    {
      get
      {
        // Molecule and MoleculePatient likewise come from two distinct native getters on the same
        // handle.
        int p = CommonNameGroupMoleculeCouple_getMolecule(this._pointer);
        if (p != 0)
          return new Molecule(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public Molecule MoleculePatient
    {
      get
      {
        int p = CommonNameGroupMoleculeCouple_getMoleculePatient(this._pointer);
        if (p != 0)
          return new Molecule(p);
        return null;
      }
    }

    ///<summary>
    /// Accès à la valeur
    ///</summary>
    public SubstanceType Type
    {
      get
      {
          // No zero check applies here; the enum value is passed through unchanged.
          return CommonNameGroupMoleculeCouple_getType(this._pointer);
      }
    }

  }
}
