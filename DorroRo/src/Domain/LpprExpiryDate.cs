using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe LpprExpiryDate
	/// </summary>
	public class LpprExpiryDate : DalverexBean
	{
		/// <summary>
		/// getEndDate returns seconds since the Unix epoch, and getReference returns a handle that
		/// may be 0.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern long LpprExpiryDate_getEndDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int LpprExpiryDate_getReference(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void LpprExpiryDate_release(int list);

		/// <summary>
		/// Wraps an expiry record handle. The finalizer and Dispose both release it.
		/// </summary>
		internal LpprExpiryDate(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~LpprExpiryDate()
		{
			// The finalizer releases the handle if Dispose was not called.
			LpprExpiryDate_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the handle and zeroes it.
			LpprExpiryDate_release(this._pointer);
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne la date de fin (DateTime)
		/// </summary>
		public DateTime EndDate
		{
		 get {
			 // The value is seconds since 1970-01-01 UTC. For example, 3600 gives 01:00 UTC on
			 // that day.
			 long l = LpprExpiryDate_getEndDate(this._pointer);
			 // A value of 0 means no end date and gives DateTime.MinValue. Any other value gives a
			 // UTC DateTime.
			 if (l != 0) {
				 return new DateTime(1970,1,1,0,0,0,DateTimeKind.Utc).Add(TimeSpan.FromSeconds(l));
			 }
			 return DateTime.MinValue;
		 }
		}
		/// <summary>
		/// Retourne la référence légale
		/// </summary>
		public Reference Reference
		{
		 get {
			 // A handle of 0 gives null.
			 int p = LpprExpiryDate_getReference(this._pointer);
			 if (p != 0) {
				 return new Reference(p);
			 }
			 return null;
		 }
		}
	}
}
