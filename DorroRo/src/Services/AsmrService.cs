/*
 * Fetches the Asmr records for one smr id. GetInstance stores the vapi handle, and SearchBySmrId
 * sends it with the id, wrapping a non-zero result as an AsmrList or returning null.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
  public class AsmrService: AbstractDalverexService<AsmrService>
  {
    private int vapi;

    [DllImport("dorroro.dll")]
    private static extern int AsmrService_searchBySmrId(int vapi, int smrId);

    internal override AsmrService GetInstance(int vapi)
    {
      this.vapi = vapi;
      return this;
    }

    public AsmrList SearchBySmrId(int smrId)
    {
      int p = AsmrService_searchBySmrId(vapi, smrId);
      if (p != 0)
        return new AsmrList(p);
      else
        return null;
    }
  }
}
