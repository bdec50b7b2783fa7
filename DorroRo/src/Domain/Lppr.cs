using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe Lppr
	/// </summary>
	public class Lppr : DalverexBean
	{
		/// <summary>
		/// The dates come back as 64-bit seconds counts. The amounts come back as doubles, and the
		/// enums are marshalled directly.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern ActCode Lppr_getActCode(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Lppr_getActCodeValue(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Lppr_getCode(int instance);
		[DllImport("dorroro.dll")]
		internal static extern long Lppr_getGhsEffectiveDate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int Lppr_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Lppr_getName(int instance);
		[DllImport("dorroro.dll")]
		internal static extern double Lppr_getRefundBase(int instance);
		[DllImport("dorroro.dll")]
		internal static extern RefundRate Lppr_getRefundRate(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Lppr_getRefundRateValue(int instance);
		[DllImport("dorroro.dll")]
		internal static extern double Lppr_getSalePriceLimit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern LpprServiceType Lppr_getService(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void Lppr_release(int list);

		/// <summary>
		/// Wraps a pricing record handle. The finalizer and Dispose both release it.
		/// </summary>
		internal Lppr(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~Lppr()
		{
			// The finalizer releases the record if Dispose was not called.
			Lppr_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the handle and zeroes it.
			Lppr_release(this._pointer);
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne le actCode
		/// </summary>
		public ActCode ActCode
		{
		 get {
			 return Lppr_getActCode(this._pointer);
		 }
		}
		/// <summary>
		/// Retourne le code acte (text)
		/// </summary>
		public string ActCodeValue
		{
		 get {
			 return Marshal.PtrToStringAnsi(Lppr_getActCodeValue(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne le code
		/// </summary>
		public string Code
		{
		 get {
			 return Marshal.PtrToStringAnsi(Lppr_getCode(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne la date d'application (DateTime)
		/// </summary>
		public DateTime GhsEffectiveDate
		{
		 get {
			 // The value is a count of seconds since 1970-01-01 UTC. For example, 86400 gives
			 // 1970-01-02 00:00 UTC.
			 long l = Lppr_getGhsEffectiveDate(this._pointer);
			 // A value of 0 means no date and maps to DateTime.MinValue instead of the 1970 epoch
			 // itself. A real date at exactly the epoch therefore cannot be told apart from no
			 // date.
			 if (l != 0) {
				 // The result has Kind Utc, so callers showing local time must convert it.
				 return new DateTime(1970,1,1,0,0,0,DateTimeKind.Utc).Add(TimeSpan.FromSeconds(l));
			 }
			 return DateTime.MinValue;
		 }
		}
		/// <summary>
		/// Retourne l'id
		/// </summary>
		public int Id
		{
		 get {
			 return Lppr_getId(this._pointer);
		 }
		}
		/// <summary>
		/// Retourne le libellé officiel du prix(text)
		/// </summary>
		public string Name
		{
		 get {
			 // A zero pointer gives null.
			 return Marshal.PtrToStringAnsi(Lppr_getName(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne le montant de la base de remboursement
		/// </summary>
		public double RefundBase
		{
		 get {
			 return Lppr_getRefundBase(this._pointer);
		 }
		}
		/// <summary>
		/// Retourne le taux de remboursement
		/// </summary>
		public RefundRate RefundRate
		{
		 get {
			 return Lppr_getRefundRate(this._pointer);
		 }
		}
		/// <summary>
		/// Retourne le taux de remboursement (text)
		/// </summary>
		public string RefundRateValue
		{
		 get {
			 // This is the text form of RefundRate. A zero pointer gives null.
			 return Marshal.PtrToStringAnsi(Lppr_getRefundRateValue(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne la limite de prix de vente
		/// </summary>
		public double SalePriceLimit
		{
		 get {
			 return Lppr_getSalePriceLimit(this._pointer);
		 }
		}
		/// <summary>
		/// Retourne la nature de la prise en charge du prix
		/// </summary>
		public LpprServiceType Service
		{
		 get {
			 return Lppr_getService(this._pointer);
		 }
		}
	}
}
