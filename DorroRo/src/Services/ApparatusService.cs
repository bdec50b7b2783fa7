/*
 * Apparatus lookups over dorroro.dll. GetInstance stores the vapi handle that every search passes
 * first. Each search wraps a non-zero native handle as a single Apparatus or an ApparatusList and
 * returns null for zero.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
  public class ApparatusService: AbstractDalverexService<ApparatusService>
  {
    private int vapi;

    [DllImport("dorroro.dll")]
    private static extern int ApparatusService_searchById(int vapi, int apparatusId);

    [DllImport("dorroro.dll")]
    private static extern int ApparatusService_searchByProductId(int vapi, int productId);

    [DllImport("dorroro.dll")]
    private static extern int ApparatusService_searchBySideEffectId(int vapi, int sideEffectId);

    [DllImport("dorroro.dll")]
    private static extern int ApparatusService_searchBySideEffectName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string name);

    /// <summary>
    /// Returns this instance, so later searches use whichever vapi was stored last.
    /// </summary>
    internal override ApparatusService GetInstance(int vapi)
    {
      this.vapi = vapi;
      return this;
    }

    public Apparatus SearchById(int apparatusId)
    {
      int p = ApparatusService_searchById(vapi, apparatusId);
      if (p != 0)
        return new Apparatus(p);
      else
        return null;
    }

    public ApparatusList SearchByProductId(int productId)
    {
      int p = ApparatusService_searchByProductId(vapi, productId);
      if (p != 0)
        return new ApparatusList(p);
      else
        return null;
    }

    /// <summary>
    /// Unlike the product search, a side-effect id yields a single Apparatus rather than a list.
    /// </summary>
    public Apparatus SearchBySideEffectId(int sideEffectId)
    {
      int p = ApparatusService_searchBySideEffectId(vapi, sideEffectId);
      if (p != 0)
        return new Apparatus(p);
      else
        return null;
    }

    /// <summary>
    /// The name is sent as an ANSI LPStr. The result is a list, unlike SearchBySideEffectId.
    /// </summary>
    public ApparatusList SearchBySideEffectName(String name)
    {
      int p = ApparatusService_searchBySideEffectName(vapi, name);
      if (p != 0)
        return new ApparatusList(p);
      else
        return null;
    }
  }
}
