/*
 * Allergy queries over dorroro.dll that all follow one pattern. GetInstance stores the vapi handle
 * on this instance, and every search passes that field as its first argument; until GetInstance
 * runs, the default 0 is sent. Batch methods copy each id sequence into an int array and pass its
 * length beside it, while single-id and name lookups pass their argument straight through. Each
 * native result handle is wrapped in the matching domain type, and a zero handle reaches the
 * caller as null.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
  public class AllergyService: AbstractDalverexService<AllergyService>
  {
    /// <summary>
    /// Written only by GetInstance and read unchanged by every search.
    /// </summary>
    private int vapi;

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_getAlertsOnAllergiesClass(int vapi, int[] productIds, int nproductIds, int[] allergyIds, int nallergyIds);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_getAlertsOnAllergiesMolecules(int vapi, int[] productIds, int nproductIds, int[] moleculeIds, int nmoleculeIds);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesClass(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] allergyIds, int nallergyIds);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesMolecules(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] moleculeIds, int nmoleculeIds);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_getAllAllergies(int vapi, int pageNumber, int pageSize);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchById(int vapi, int allergyId);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchByMoleculeId(int vapi, int moleculeId);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchByProductId(int vapi, int productId);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchCommonNameGroupAllergyClassAlerts(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] allergyIds, int nallergyIds);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchCommonNameGroupAllergyMoleculeAlerts(int vapi, int[] commonNameGroupIds, int ncommonNameGroupIds, int[] moleculeIds, int nmoleculeIds);

    [DllImport("dorroro.dll")]
    private static extern int AllergyService_searchLinkedAllergyByAllergyId(int vapi, int allergyId);

    /// <summary>
    /// Returns this same instance, so every holder shares one vapi value. Calling it again with
    /// another handle redirects all later searches.
    /// </summary>
    internal override AllergyService GetInstance(int vapi)
    {
      this.vapi = vapi;
      return this;
    }

    /// <summary>
    /// Sends both id sets in one native call. For example, productIds {12, 40} and allergyIds {5}
    /// become arrays [12, 40] and [5], sent with counts 2 and 1.
    /// </summary>
    public ProductAllergyCoupleList GetAlertsOnAllergiesClass(IEnumerable<int> productIds, IEnumerable<int> allergyIds)
    {
      int p;
      // A null sequence throws ArgumentNullException before any native call. An empty sequence is
      // sent as a zero-length array with count 0.
      var arr1 = new List<int>(productIds).ToArray();
      var arr2 = new List<int>(allergyIds).ToArray();
      // The counts are read from the arrays just built, so they always match what is marshaled.
      p = AllergyService_getAlertsOnAllergiesClass(vapi, arr1, arr1.Length, arr2, arr2.Length);
      if (p != 0)
        return new ProductAllergyCoupleList(p);
      else
        return null;
    }

    /// <summary>
    /// Same shape as GetAlertsOnAllergiesClass, but the second set holds molecule ids and the
    /// result is a ProductMoleculeCoupleList.
    /// </summary>
    public ProductMoleculeCoupleList GetAlertsOnAllergiesMolecules(IEnumerable<int> productIds, IEnumerable<int> moleculeIds)
    {
      int p;
      var arr1 = new List<int>(productIds).ToArray();
      var arr2 = new List<int>(moleculeIds).ToArray();
      p = AllergyService_getAlertsOnAllergiesMolecules(vapi, arr1, arr1.Length, arr2, arr2.Length);
      if (p != 0)
        return new ProductMoleculeCoupleList(p);
      else
        return null;
    }

    /// <summary>
    /// Same two-array pattern, keyed by common-name-group ids instead of product ids, and checked
    /// against allergy ids.
    /// </summary>
    public CommonNameGroupAllergyCoupleList GetAlertsOnCommonNameGroupActivePrincipleAllergiesClass(IEnumerable<int> commonNameGroupIds, IEnumerable<int> allergyIds)
    {
      int p;
      var arr1 = new List<int>(commonNameGroupIds).ToArray();
      var arr2 = new List<int>(allergyIds).ToArray();
      p = AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesClass(vapi, arr1, arr1.Length, arr2, arr2.Length);
      if (p != 0)
        return new CommonNameGroupAllergyCoupleList(p);
      else
        return null;
    }

    /// <summary>
    /// Common-name-group ids paired with molecule ids. A non-zero result is wrapped as
    /// CommonNameGroupMoleculeCoupleList.
    /// </summary>
    public CommonNameGroupMoleculeCoupleList GetAlertsOnCommonNameGroupActivePrincipleAllergiesMolecules(IEnumerable<int> commonNameGroupIds, IEnumerable<int> moleculeIds)
    {
      int p;
      var arr1 = new List<int>(commonNameGroupIds).ToArray();
      var arr2 = new List<int>(moleculeIds).ToArray();
      p = AllergyService_getAlertsOnCommonNameGroupActivePrincipleAllergiesMolecules(vapi, arr1, arr1.Length, arr2, arr2.Length);
      if (p != 0)
        return new CommonNameGroupMoleculeCoupleList(p);
      else
        return null;
    }

    /// <summary>
    /// Page number and size are passed through as given; their ranges are left to the native call.
    /// </summary>
    public PagedResultAllergy GetAllAllergies(int pageNumber, int pageSize)
    {
      int p = AllergyService_getAllAllergies(vapi, pageNumber, pageSize);
      if (p != 0)
        return new PagedResultAllergy(p);
      else
        return null;
    }

    /// <summary>
    /// Returns a CommonNameGroupAllergyList rather than an AllergyList, so its items are
    /// group-allergy records, not plain allergies.
    /// </summary>
    public CommonNameGroupAllergyList SearchByCommonNameGroupId(int commonNameGroupId)
    {
      int p = AllergyService_searchByCommonNameGroupId(vapi, commonNameGroupId);
      if (p != 0)
        return new CommonNameGroupAllergyList(p);
      else
        return null;
    }

    /// <summary>
    /// Single-record lookup. A zero handle yields null rather than an Allergy wrapper.
    /// </summary>
    public Allergy SearchById(int allergyId)
    {
      int p = AllergyService_searchById(vapi, allergyId);
      if (p != 0)
        return new Allergy(p);
      else
        return null;
    }

    public AllergyList SearchByMoleculeId(int moleculeId)
    {
      int p = AllergyService_searchByMoleculeId(vapi, moleculeId);
      if (p != 0)
        return new AllergyList(p);
      else
        return null;
    }

    /// <summary>
    /// The name is marshaled as a null-terminated ANSI string (LPStr). Characters outside the ANSI
    /// code page may be altered by that conversion.
    /// </summary>
    public AllergyList SearchByName(String name)
    {
      int p = AllergyService_searchByName(vapi, name);
      if (p != 0)
        return new AllergyList(p);
      else
        return null;
    }

    public AllergyList SearchByProductId(int productId)
    {
      int p = AllergyService_searchByProductId(vapi, productId);
      if (p != 0)
        return new AllergyList(p);
      else
        return null;
    }

    /// <summary>
    /// Takes the same inputs as GetAlertsOnCommonNameGroupActivePrincipleAllergiesClass, but calls
    /// a different export and wraps the result as CommonNameGroupAllergyCouples.
    /// </summary>
    public CommonNameGroupAllergyCouples SearchCommonNameGroupAllergyClassAlerts(IEnumerable<int> commonNameGroupIds, IEnumerable<int> allergyIds)
    {
      int p;
      var arr1 = new List<int>(commonNameGroupIds).ToArray();
      var arr2 = new List<int>(allergyIds).ToArray();
      p = AllergyService_searchCommonNameGroupAllergyClassAlerts(vapi, arr1, arr1.Length, arr2, arr2.Length);
      if (p != 0)
        return new CommonNameGroupAllergyCouples(p);
      else
        return null;
    }

    /// <summary>
    /// Molecule counterpart of SearchCommonNameGroupAllergyClassAlerts. A non-zero result is
    /// wrapped as CommonNameGroupMoleculeCouples.
    /// </summary>
    public CommonNameGroupMoleculeCouples SearchCommonNameGroupAllergyMoleculeAlerts(IEnumerable<int> commonNameGroupIds, IEnumerable<int> moleculeIds)
    {
      int p;
      var arr1 = new List<int>(commonNameGroupIds).ToArray();
      var arr2 = new List<int>(moleculeIds).ToArray();
      p = AllergyService_searchCommonNameGroupAllergyMoleculeAlerts(vapi, arr1, arr1.Length, arr2, arr2.Length);
      if (p != 0)
        return new CommonNameGroupMoleculeCouples(p);
      else
        return null;
    }

    /// <summary>
    /// Allergies linked to the given allergy id come back as an AllergyList, or null when the
    /// native call returns zero.
    /// </summary>
    public AllergyList SearchLinkedAllergyByAllergyId(int allergyId)
    {
      int p = AllergyService_searchLinkedAllergyByAllergyId(vapi, allergyId);
      if (p != 0)
        return new AllergyList(p);
      else
        return null;
    }
  }
}
