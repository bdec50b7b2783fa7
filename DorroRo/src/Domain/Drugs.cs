/*
 * Wraps a native group of drug collections: common name groups, packs and products. Each
 * collection property asks the library for a list handle and returns a new typed list wrapper on
 * every read. Dispose or the finalizer releases the native group.
 */
namespace DorroRo.Domain
{
	using System.Runtime.InteropServices;
	
	public class Drugs : DalverexBean
	{
		
		[DllImport("dorroro.dll")]
		internal static extern int Drugs_getCommonNameGroups(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern int Drugs_getPacks(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern int Drugs_getProducts(int instance);
		
		[DllImport("dorroro.dll")]
		internal static extern void Drugs_release(int list);
		
		internal Drugs(int pointer) : 
				base(pointer)
		{
		}
		
		~Drugs()
		{
			Drugs_release(_pointer);
		}
		
		public void Dispose()
		{
			Drugs_release(_pointer);
			_pointer = 0;
		}
		
		public CommonNameGroupList CommonNameGroups
		{
			get
			{
				// Unlike the single-object getters in the other classes, the list handle is
				// wrapped without a 0 check, so this property never returns null.
				return new CommonNameGroupList(Drugs_getCommonNameGroups(_pointer));
			}
		}
		
		public PackList Packs
		{
			get
			{
				return new PackList(Drugs_getPacks(_pointer));
			}
		}
		
		public ProductList Products
		{
			get
			{
				return new ProductList(Drugs_getProducts(_pointer));
			}
		}
	}
}
