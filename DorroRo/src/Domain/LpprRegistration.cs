/*
 * Wraps a native LPPR registration record that links to an expiry-date record and a
 * registration-date record. Each linked record is fetched on demand through the handle in
 * _pointer. Both getters return null for a zero handle and otherwise a new wrapper, so callers
 * must null-check before reading dates. Dispose or the finalizer gives the record back to the
 * native side.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe LpprRegistration
	/// </summary>
	public class LpprRegistration : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int LpprRegistration_getLpprExpiryDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int LpprRegistration_getLpprRegistrationDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void LpprRegistration_release(int list);

		internal LpprRegistration(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~LpprRegistration()
		{
			LpprRegistration_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			LpprRegistration_release(this._pointer);
			// Zeroing the handle means the finalizer and any later getter pass 0.
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne la lpprExpiryDate
		/// </summary>
		public LpprExpiryDate LpprExpiryDate
		{
		 get {
			 // A zero handle means there is no expiry record; each non-zero read creates a new
			 // LpprExpiryDate, whose finalizer calls LpprExpiryDate_release.
			 int p = LpprRegistration_getLpprExpiryDate(this._pointer);
			 if (p != 0) {
				 return new LpprExpiryDate(p);
			 }
			 return null;
		 }
		}
		/// <summary>
		/// Retourne la lpprRegistrationDate
		/// </summary>
		public LpprRegistrationDate LpprRegistrationDate
		{
		 get {
			 // As with the expiry date, 0 maps to null and every other read builds a fresh
			 // wrapper.
			 int p = LpprRegistration_getLpprRegistrationDate(this._pointer);
			 if (p != 0) {
				 return new LpprRegistrationDate(p);
			 }
			 return null;
		 }
		}
	}
}
