using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe InteractionResult
	/// </summary>
	public class InteractionResult : DalverexBean
	{
		/// <summary>
		/// Both getters return list handles. The properties below wrap them without checking for 0.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern int InteractionResult_getInteractionCoupleList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int InteractionResult_getUnkownProductInteractionList(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void InteractionResult_release(int list);

		/// <summary>
		/// Wraps a result handle returned by one of the InteractionService queries.
		/// </summary>
		internal InteractionResult(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~InteractionResult()
		{
			// The finalizer releases the native result when the wrapper is collected without
			// Dispose.
			InteractionResult_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			// Releases the handle and zeroes it, so this wrapper holds no native result
			// afterwards.
			InteractionResult_release(this._pointer);
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne la liste des interactions entre les couples
		/// </summary>
		public InteractionCoupleList InteractionCoupleList
		{
		 get {
			 // Each read creates a new list wrapper over the handle the native call returns.
			 return new InteractionCoupleList(InteractionResult_getInteractionCoupleList(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne la liste des produits n'ayant pas livrés d'interaction
		/// </summary>
		public ProductList UnkownProductInteractionList
		{
		 get {
			 // A new ProductList wrapper is created on every read, with no check for a 0 handle.
			 return new ProductList(InteractionResult_getUnkownProductInteractionList(this._pointer));
		 }
		}
	}
}
