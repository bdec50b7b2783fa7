using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe LpprCompositions
	/// </summary>
	public class LpprCompositions : DalverexBean
	{
		/// <summary>
		/// getLppr returns a handle that may be 0. getNbLppr returns a plain int.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern int LpprCompositions_getLppr(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int LpprCompositions_getNbLppr(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void LpprCompositions_release(int list);

		/// <summary>
		/// Wraps the handle of a pricing record paired with a count.
		/// </summary>
		internal LpprCompositions(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~LpprCompositions()
		{
			// The finalizer releases the handle if Dispose was not called.
			LpprCompositions_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the handle and zeroes it.
			LpprCompositions_release(this._pointer);
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne le lppr
		/// </summary>
		public Lppr Lppr
		{
		 get {
			 // A handle of 0 gives null.
			 int p = LpprCompositions_getLppr(this._pointer);
			 if (p != 0) {
				 return new Lppr(p);
			 }
			 return null;
		 }
		}
		/// <summary>
		/// Retourne le nbLppr
		/// </summary>
		public int NbLppr
		{
		 get {
			 return LpprCompositions_getNbLppr(this._pointer);
		 }
		}
	}
}
