/*
 * Wraps a native molecule record. Its getters read the id, name, role and two flags from
 * dorroro.dll on every access. The flags come back as char and are turned into bool. Dispose or
 * the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{

public class Molecule : DalverexBean {

	internal Molecule(int pointer) : base (pointer) {}

	~Molecule() {
		Molecule_release(_pointer);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	Molecule_getId(int instance);

	[DllImport("dorroro.dll")]
	internal static extern IntPtr	Molecule_getName(int instance);

	[DllImport("dorroro.dll")]
	internal static extern SubstanceRole	Molecule_getRole(int instance);

	[DllImport("dorroro.dll")]
	internal static extern char	Molecule_isAllergyAlert(int instance);

	[DllImport("dorroro.dll")]
	internal static extern char	Molecule_isHomeopathy(int instance);

	[DllImport("dorroro.dll")]
	internal static extern void	Molecule_release(int list);

	public void	Dispose()
	{
		Molecule_release(_pointer);

		_pointer = 0;
	}

	public int	Id {
		get {
			return Molecule_getId(_pointer);
		}}

	public string	Name {
		get {
			// The name is an ANSI C string copied into a managed string, and a zero pointer gives
			// null.
			return Marshal.PtrToStringAnsi(Molecule_getName(_pointer));
		}}

	public SubstanceRole	Role {
		get {
			return Molecule_getRole(_pointer);
		}}

	public bool	AllergyAlert {
		get {
			// C# char is unsigned, so any nonzero code from the native side counts as true and
			// only 0 is false.
			return Molecule_isAllergyAlert(_pointer) > 0;
		}}

	public bool	Homeopathy {
		get {
			return Molecule_isHomeopathy(_pointer) > 0;
		}}
}
}
