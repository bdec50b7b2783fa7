/*
 * Wraps one native interaction record that links two common-name groups, and reads each field from
 * dorroro.dll on demand through the integer handle in the inherited _pointer field. Each property
 * passes that handle to its own exported getter. Getters that return a handle are turned into a
 * new wrapper object, with a zero handle giving null. String getters are copied from native ANSI
 * memory into managed strings. The native record is given back either by Dispose, which also
 * zeroes the handle, or by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Classe InteractionCoupleCommonNameGroup
	/// </summary>
	public class InteractionCoupleCommonNameGroup : DalverexBean
	{
		/// <summary>
		/// Every import carries the native handle as a 32-bit int, both as argument and as result.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroup_getCommonNameGroupA(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroup_getCommonNameGroupB(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroup_getDrugInteractionClassA(int instance);
		[DllImport("dorroro.dll")]
		internal static extern int InteractionCoupleCommonNameGroup_getDrugInteractionClassB(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr InteractionCoupleCommonNameGroup_getPrecautionComment(int instance);
		[DllImport("dorroro.dll")]
		internal static extern IntPtr InteractionCoupleCommonNameGroup_getRiskComment(int instance);
		/// <summary>
		/// The native getter returns the severity directly as the enum, so the enum's values must
		/// match the native return values one for one.
		/// </summary>
		[DllImport("dorroro.dll")]
		internal static extern InteractionSeverityType InteractionCoupleCommonNameGroup_getSeverity(int instance);
		[DllImport("dorroro.dll")]
		internal static extern void InteractionCoupleCommonNameGroup_release(int list);

		internal InteractionCoupleCommonNameGroup(int pointer)
			: base(pointer)
		{
		}

		/// <summary>
		/// Destructeur
		/// </summary>
		~InteractionCoupleCommonNameGroup()
		{
			// Runs when the garbage collector finalizes the wrapper; if Dispose has already run,
			// _pointer is 0 here.
			InteractionCoupleCommonNameGroup_release(this._pointer);
		}

		/// <summary>
		/// Libération des ressources
		/// </summary>
		public void Dispose()
		{
			InteractionCoupleCommonNameGroup_release(this._pointer);
			// After zeroing, any later getter or the finalizer passes 0 to the native side instead
			// of the released handle.
			this._pointer = 0;
		}

		/// <summary>
		/// Retourne le commonNameGroupA
		/// </summary>
		public CommonNameGroup CommonNameGroupA
		{
		 get {
			 int p = InteractionCoupleCommonNameGroup_getCommonNameGroupA(this._pointer);
			 // A zero handle is mapped to null; otherwise each read builds a new wrapper, so two
			 // reads give two distinct objects.
			 if (p != 0) {
				 return new CommonNameGroup(p);
			 }
			 return null;
		 }
		}
		/// <summary>
		/// Retourne le commonNameGroupB
		/// </summary>
		public CommonNameGroup CommonNameGroupB
		{
		 get {
			 int p = InteractionCoupleCommonNameGroup_getCommonNameGroupB(this._pointer);
			 if (p != 0) {
				 return new CommonNameGroup(p);
			 }
			 return null;
		 }
		}
		/// <summary>
		/// Retourne le drugInteractionClassA
		/// </summary>
		public DrugInteractionClass DrugInteractionClassA
		{
		 get {
			 int p = InteractionCoupleCommonNameGroup_getDrugInteractionClassA(this._pointer);
			 if (p != 0) {
				 return new DrugInteractionClass(p);
			 }
			 return null;
		 }
		}
		/// <summary>
		/// Retourne le drugInteractionClassB
		/// </summary>
		public DrugInteractionClass DrugInteractionClassB
		{
		 get {
			 int p = InteractionCoupleCommonNameGroup_getDrugInteractionClassB(this._pointer);
			 if (p != 0) {
				 return new DrugInteractionClass(p);
			 }
			 return null;
		 }
		}
		/// <summary>
		/// Retourne le précaution (text)
		/// </summary>
		public string PrecautionComment
		{
		 get {
			 // PtrToStringAnsi returns null when the native getter returns a null pointer, so this
			 // comment can be null.
			 return Marshal.PtrToStringAnsi(InteractionCoupleCommonNameGroup_getPrecautionComment(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne le risque (text)
		/// </summary>
		public string RiskComment
		{
		 get {
			 return Marshal.PtrToStringAnsi(InteractionCoupleCommonNameGroup_getRiskComment(this._pointer));
		 }
		}
		/// <summary>
		/// Retourne le severity
		/// </summary>
		public InteractionSeverityType Severity
		{
		 get {
			 return InteractionCoupleCommonNameGroup_getSeverity(this._pointer);
		 }
		}
	}
}
