using System.Runtime.InteropServices;
 
using DorroRo;
 
namespace DorroRo.Domain
{
	/// <summary>
	/// <para>lien entre les EPP et les précautions</para>
	/// </summary>
	public class PrecautionEPPCouple : DalverexBean
	{
		/// <summary>
		/// The native call returns the Epp value directly, marshalled by value, with no handle to
		/// wrap or release.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal extern static Epp PrecautionEPPCouple_getEpp(int instance);

		[DllImport("dorroro.dll")]
		internal extern static int PrecautionEPPCouple_getPrecaution(int instance);

		[DllImport("dorroro.dll")]
		internal extern static int PrecautionEPPCouple_getProduct(int instance);

		[DllImport("dorroro.dll")]
		internal extern static void PrecautionEPPCouple_release(int list);


		internal PrecautionEPPCouple(int pointer)
		: base(pointer)
		{

		}

		~PrecautionEPPCouple()
		{
			// Runs at finalization even if Dispose already ran, passing the zeroed handle.
			PrecautionEPPCouple_release(_pointer);
		}


		public void Dispose()
		{
			// The handle is zeroed after release; later getters pass 0 to the native side.
			PrecautionEPPCouple_release(_pointer);
			_pointer = 0;
		}



		/// <summary>
		/// <para>recupere la sous-population de la précaution</para>
		/// </summary>
		public Epp Epp
		{
			get {
				return PrecautionEPPCouple_getEpp(this._pointer);		
			}

		}
		/// <summary>
		/// <para>recupere la précaution</para>
		/// </summary>
		public Precaution Precaution
		{
			get {
				int pointer = PrecautionEPPCouple_getPrecaution(this._pointer);

				if (pointer != 0)
				{
					return new Precaution(pointer);
				}

				return null;
			}

		}
		/// <summary>
		/// <para>recupere le medicament portant la précaution</para>
		/// </summary>
		public Product Product
		{
			get {
				// Zero means no product is linked, and the getter returns null.
				int pointer = PrecautionEPPCouple_getProduct(this._pointer);

				if (pointer != 0)
				{
					return new Product(pointer);
				}

				return null;
			}

		}

	}
}
