/*
 * Wraps native composition entries from dorroro.dll, plus a list type over them. Each entry
 * exposes an id, a molecule reference, a float per-volume amount, a unit string and a substance
 * type. The molecule reference maps a zero handle to null, the unit is read from an ANSI string
 * pointer, and the other getters return native values directly. The native object is released in
 * Dispose, which then zeroes the handle, and in the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	public class Composition : DalverexBean
	{
		// ******************** Composition ********************
		[DllImport("dorroro.dll")]
		internal static extern int Composition_getId(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int Composition_getMolecule(int instance);
		[DllImport("dorroro.dll")]
		internal static extern Single Composition_getPerVolume(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr Composition_getPerVolumeUnit(int instance);
		[DllImport("dorroro.dll")]
		internal static extern SubstanceType Composition_getType(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void Composition_release(int list);
		internal Composition(int pointer) : base(pointer) {}
		~Composition()
		{
			Composition_release(_pointer);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			Composition_release(_pointer);
			_pointer = 0;
		}
		public int Id
		{
			get {
				return Composition_getId(_pointer);
			}
		}
		public Molecule Molecule
		{
			get {
				// 0 gives null; any other value becomes a new Molecule around that handle.
				int res = Composition_getMolecule(_pointer);
				if (res != 0)
					return new Molecule(res);
				return null;
			}
		}
		public Single PerVolume
		{
			get {
				// Returned as a 32-bit float with no conversion. Its meaning depends on the string
				// from PerVolumeUnit, so read the two together.
				return Composition_getPerVolume(_pointer);
			}
		}
		public string PerVolumeUnit
		{
			get {
				// PtrToStringAnsi gives null for a zero pointer and otherwise copies the ANSI text
				// into a new string.
				return Marshal.PtrToStringAnsi(Composition_getPerVolumeUnit(_pointer));
			}
		}
		public SubstanceType Type
		{
			get {
				return Composition_getType(_pointer);
			}
		}
	}
	public class CompositionList : AbstractDalverexList<Composition>
	{
		// ******************** CompositionList ********************
		[DllImport("dorroro.dll")]
		internal static extern int CompositionList_getItem(int list, int index);
		[DllImport("dorroro.dll")]
		internal static extern int CompositionList_getCount(int list);
		[DllImport("dorroro.dll")]
		internal static extern void CompositionList_release(int list);
		internal CompositionList(int pointer) : base(pointer,
			new GetItemDelegate(CompositionList_getItem),
			new GetCountDelegate(CompositionList_getCount),
			new ReleaseDelegate(CompositionList_release)
		) {}
		/// <summary>
		/// Each raw item handle becomes a new Composition, with no zero check.
		/// </summary>
		internal override Composition GetInstance(int value)
		{
			return new Composition(value);
		}
		public void Dispose()
		{
			// We are going to release the object, set instance to null
			CompositionList_release(_pointer);
			_pointer = 0;
		}
	}
}
