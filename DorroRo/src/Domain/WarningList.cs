using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Liste de <see cref="Warning"/>.
	/// </summary>
	/// <seealso cref="Warning"/>
	public class WarningList : AbstractDalverexList<Warning>
	{
		#region Attributs and methods provided by the API

		/// <summary>
		/// Returns a native handle, or 0. The base list receives this delegate and turns each
		/// handle into a Warning through GetInstance.
		/// </summary>
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern int WarningList_getItem(
			int list,
			int index);

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern int WarningList_getCount(
			int list);
		#endregion

		#region Special methods

		/// <summary>
		/// The base class receives the three native entry points and uses them for indexing,
		/// counting and release.
		/// </summary>
		internal WarningList(int pointer) :
			base(
				pointer,
				WarningList_getItem,
				WarningList_getCount,
				WarningList_release)
		{
		}

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern void WarningList_release(
			int list);

		/// <summary>
			/// Crée une instance de la classe.
		/// </summary>
		/// <param name="value">Pointeur vers l'instance à encapsuler dans la classe.</param>
		internal override Warning GetInstance(int value)
		{
			// Each call wraps the handle in a new Warning, so two reads of the same index give two
			// distinct managed objects over one native item. The list owns the native item and
			// destroys it on release, so the wrapper does not release it when finalized.
			Warning instance = new Warning(value);
			GC.SuppressFinalize(instance);
			return instance;
		}

		/// <summary>
		/// Libère l'espace mémoire occupé par la liste
		/// Toutes les instances contenues dans la liste sont détruites.
		/// </summary>
		public void Dispose()
		{
			// This class has no finalizer, so the native list is freed only when this method or
			// the base class releases it.
			WarningList_release(_pointer);
			_pointer = 0;
		}
		#endregion
	}

}
