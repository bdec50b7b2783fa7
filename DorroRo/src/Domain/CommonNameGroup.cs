/*
 * Wraps a native common-name-group handle and reads its id, name, a price range and an
 * interactions flag. Each property calls its dorroro.dll getter with _pointer on every read.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {

	public class CommonNameGroup : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroup_getId(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float CommonNameGroup_getMaxUcdRangePrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern float CommonNameGroup_getMinUcdRangePrice(int instance);

		[DllImport("dorroro.dll")]
		internal static extern IntPtr CommonNameGroup_getName(int instance);

		/// <summary>
		/// The flag is marshalled as a char rather than a bool, and the property below converts it.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern char CommonNameGroup_getNotHomogeneousByInteractions(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroup_release(int list);

		internal CommonNameGroup(int pointer) : base(pointer)
		{
		}

		/// <summary>
		/// The finalizer passes _pointer to the native release call when the object is collected.
		/// </summary>
		~CommonNameGroup()
		{
			CommonNameGroup_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroup_release(_pointer);
			_pointer = 0;
		}

		public int Id {
			get { 
				return CommonNameGroup_getId(_pointer);
			}
		}

		public float MaxUcdRangePrice {
			get { 
				return CommonNameGroup_getMaxUcdRangePrice(_pointer);
			}
		}

		public float MinUcdRangePrice {
			get { 
				return CommonNameGroup_getMinUcdRangePrice(_pointer);
			}
		}

		public string Name {
			get { 
				return Marshal.PtrToStringAnsi(CommonNameGroup_getName(_pointer));
			}
		}

		public bool NotHomogeneousByInteractions {
			get { 
				// Any nonzero char counts as true. For example, '\x01' gives true and '\0' gives
				// false.
				return CommonNameGroup_getNotHomogeneousByInteractions(_pointer) > '\0';
			}
		}

	}
}
