/*
 * Stores the library handle given to GetInstance and returns itself; it exposes no other
 * operations.
 */
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Services
{
	public class PrescribableService: AbstractDalverexService<PrescribableService>
	{
		private int vapi = 0;

		internal override PrescribableService GetInstance(int vapi) {
			this.vapi = vapi;
			return this;
		}

    }
}
