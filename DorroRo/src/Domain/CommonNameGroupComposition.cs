/*
 * Reads one native composition record field by field through dorroro.dll, using the int handle in
 * _pointer, and exposes a native list of such records through AbstractDalverexList. Object
 * properties return null when the export gives a zero handle and otherwise a new CommonNameGroup
 * or Molecule wrapper. Id and PerVolume pass the native int and float straight through, and
 * PerVolumeUnit copies a native ANSI string. Dispose releases the handle and zeroes it, and the
 * finalizer releases whatever the field holds at that time.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class CommonNameGroupComposition : DalverexBean
	{

		internal CommonNameGroupComposition(int pointer) : base(pointer)
		{ }

		~CommonNameGroupComposition()
		{
			CommonNameGroupComposition_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupComposition_release(_pointer);
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupComposition_getCommonNameGroup")]
		internal static extern int CommonNameGroupComposition_getCommonNameGroup(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupComposition_getId")]
		internal static extern int CommonNameGroupComposition_getId(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupComposition_getMolecule")]
		internal static extern int CommonNameGroupComposition_getMolecule(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupComposition_getPerVolume")]
		internal static extern float CommonNameGroupComposition_getPerVolume(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupComposition_getPerVolumeUnit")]
		internal static extern IntPtr CommonNameGroupComposition_getPerVolumeUnit(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupComposition_release")]
		internal static extern void CommonNameGroupComposition_release(int list);

		public CommonNameGroup CommonNameGroup
		{
			get
			{
				// A zero handle means no group, so the property returns null rather than a wrapper
				// around 0.
				int p = CommonNameGroupComposition_getCommonNameGroup(_pointer);
				return p == 0 ? null : new CommonNameGroup(p);
			}
		}
		public int Id
		{
			get
			{
				return CommonNameGroupComposition_getId(_pointer);
			}
		}
		public Molecule Molecule
		{
			get
			{
				int p = CommonNameGroupComposition_getMolecule(_pointer);
				return p == 0 ? null : new Molecule(p);
			}
		}
		public float PerVolume
		{
			get
			{
				return CommonNameGroupComposition_getPerVolume(_pointer);
			}
		}
		public String PerVolumeUnit
		{
			get
			{
				// PtrToStringAnsi copies the bytes up to the first zero into a new managed string
				// and yields null for a zero pointer; the native buffer is not freed here.
				return Marshal.PtrToStringAnsi(CommonNameGroupComposition_getPerVolumeUnit(_pointer));
			}
		}


	};

	public class CommonNameGroupCompositionList : AbstractDalverexList<CommonNameGroupComposition>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupCompositionList_getItem")]
		internal static extern int CommonNameGroupCompositionList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupCompositionList_getCount")]
		internal static extern int CommonNameGroupCompositionList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupCompositionList_release")]
		internal static extern void CommonNameGroupCompositionList_release(int list);

		internal CommonNameGroupCompositionList(int pointer) : base(pointer, CommonNameGroupCompositionList_getItem, CommonNameGroupCompositionList_getCount, CommonNameGroupCompositionList_release)
		{ }

		internal override CommonNameGroupComposition GetInstance(int value)
		{
			return new CommonNameGroupComposition(value);
		}

		/// <summary>
		/// Uses the list's own release export, not the item one, so composition beans obtained
		/// earlier are left to their own finalizers or Dispose.
		/// </summary>
		public void Dispose()
		{
			CommonNameGroupCompositionList_release(_pointer);
			_pointer = 0;
		}

	}
}
