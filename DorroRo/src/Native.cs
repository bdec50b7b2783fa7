/*
 * Kernel32 imports that ProductLine uses to load a product line's library by path and free it.
 */
using System.Runtime.InteropServices;
using System.Security;

namespace DorroRo
{
	public class Native
	{
		// chargement des fonctions pour platform invoke
		[DllImport("kernel32")]
		public static extern int LoadLibrary(string lpLibFileName);
		
		/// <summary>
		/// ProductLine calls this from its finalizer, after DorroRo_release, and only when the
		/// handle is nonzero.
		/// </summary>
		[DllImport("kernel32")]
		public static extern bool FreeLibrary(int hLibModule);
	}
}
