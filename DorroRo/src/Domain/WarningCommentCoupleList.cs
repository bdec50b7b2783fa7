using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Liste de <see cref="WarningCommentCouple"/>.
	/// </summary>
	/// <seealso cref="WarningCommentCouple"/>
	public class WarningCommentCoupleList : AbstractDalverexList<WarningCommentCouple>
	{
		#region Attributs and methods provided by the API

		/// <summary>
		/// Returns a native handle for the index, or 0.
		/// </summary>
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern int WarningCommentCoupleList_getItem(
			int list,
			int index);

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern int WarningCommentCoupleList_getCount(
			int list);
		#endregion

		#region Special methods

		/// <summary>
		/// The base class drives enumeration and disposal through these native delegates.
		/// </summary>
		internal WarningCommentCoupleList(int pointer) :
			base(
				pointer,
				WarningCommentCoupleList_getItem,
				WarningCommentCoupleList_getCount,
				WarningCommentCoupleList_release)
		{
		}

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern void WarningCommentCoupleList_release(
			int list);

		/// <summary>
			/// Crée une instance de la classe.
		/// </summary>
		/// <param name="value">Pointeur vers l'instance à encapsuler dans la classe.</param>
		internal override WarningCommentCouple GetInstance(int value)
		{
			// A new wrapper is created on every access; the list owns the item, so the wrapper does not finalize it.
			WarningCommentCouple instance = new WarningCommentCouple(value);
			System.GC.SuppressFinalize(instance);
			return instance;
		}

		/// <summary>
		/// Libère l'espace mémoire occupé par la liste
		/// Toutes les instances contenues dans la liste sont détruites.
		/// </summary>
		public void Dispose()
		{
			// Per the summary, releasing the list destroys its items, so wrappers obtained from
			// this list must not be used afterwards.
			WarningCommentCoupleList_release(_pointer);
			_pointer = 0;
		}
		#endregion
	}

}
