using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe Item
	/// </summary>
	public class Item : DalverexBean
	{
		/// <summary>
		/// The text getters return native ANSI string pointers, which are read through
		/// PtrToStringAnsi.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Item_getFullName(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int Item_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Item_getName(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void Item_release(int list);

		/// <summary>
		/// Wraps an item handle. The finalizer and Dispose both release it.
		/// </summary>
		internal Item(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~Item()
		{
			// The finalizer releases the handle if Dispose was never called.
			Item_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the handle and then zeroes it.
			Item_release(this._pointer);
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne le full name
		/// </summary>
		public string FullName
		{
		 get {
			 // A zero pointer gives null.
			 return Marshal.PtrToStringAnsi(Item_getFullName(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne l' id
		/// </summary>
		public int Id
		{
		 get {
			 return Item_getId(this._pointer);
		 }
		}
		/// <summary>
		/// Retourne le name
		/// </summary>
		public string Name
		{
		 get {
			 // A zero pointer gives null.
			 return Marshal.PtrToStringAnsi(Item_getName(this._pointer));
		 }
		}
	}
}
