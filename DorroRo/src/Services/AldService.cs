/*
 * Fetches a native ProductAldAtcListCoupleList for a batch of product ids. GetInstance stores the
 * vapi handle, and SearchByProductIds sends it with the ids, returning null when the native result
 * is zero.
 */
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
  public class AldService: AbstractDalverexService<AldService>
  {
    private int vapi;

    [DllImport("dorroro.dll")]
    private static extern int AldService_searchByProductIds(int vapi, int[] productIds, int nproductIds);

    internal override AldService GetInstance(int vapi)
    {
      this.vapi = vapi;
      return this;
    }

    public ProductAldAtcListCoupleList SearchByProductIds(IEnumerable<int> productIds)
    {
      int p;
      // The sequence is enumerated once and its length sent separately, because the native side
      // gets only a pointer. A null sequence throws ArgumentNullException.
      var array = new List<int>(productIds).ToArray();
      p = AldService_searchByProductIds(vapi, array, array.Length);
      if (p != 0)
        return new ProductAldAtcListCoupleList(p);
      else
        return null;
    }
  }
}
