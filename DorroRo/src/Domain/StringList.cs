using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Liste de chaines de caracteres.
	/// </summary>
	public class StringList : AbstractDalverexList<string>
	{

        /// <summary>
        /// Every entry point of this list takes the native list handle as an int.
        /// </summary>
        [DllImport("dorroro.dll")]
		internal static extern int StringList_getItem(int list, int index);
		
        [DllImport("dorroro.dll")]
        internal static extern int StringList_getCount(int list);
		
        [DllImport("dorroro.dll")]
		internal static extern void StringList_release(int list);
		

		/// <summary>
		/// The release entry point is handed to the base class, whose finalizer calls it.
		/// </summary>
		internal StringList(int pointer) :
		    		base(pointer, StringList_getItem, StringList_getCount, StringList_release)
		{}
		

        /// <summary>
        /// Méthode qui convertit une valeur dans le type attendu.
        /// </summary>
        /// <param name="value">valeur à convertir.</param>
        /// <returns>valeur convertie.</returns>
        internal override string GetInstance(int value)
        {
            // Each item value is a native string pointer, read as a string one item at a time.
            return Marshal.PtrToStringAnsi(new System.IntPtr(value));
        }
    }
}
