/*
 * Wraps a native handle that links a common name group to allergy, molecule and substance-type
 * data. Each reference property fetches a handle from dorroro.dll and wraps it in the matching
 * managed type, or returns null when the handle is 0. Type is returned directly as the
 * SubstanceType value that the native call marshals.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {

	public class CommonNameGroupAllergyCouple : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCouple_getAllergy(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCouple_getAllergyLinked(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCouple_getAllergyPatient(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCouple_getCommonNameGroup(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int CommonNameGroupAllergyCouple_getMolecule(int instance);

		[DllImport("dorroro.dll")]
		internal static extern SubstanceType CommonNameGroupAllergyCouple_getType(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void CommonNameGroupAllergyCouple_release(int list);

		internal CommonNameGroupAllergyCouple(int pointer) : base(pointer)
		{
		}

		~CommonNameGroupAllergyCouple()
		{
			// The finalizer passes _pointer to the native release call when the object is
			// collected.
			CommonNameGroupAllergyCouple_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupAllergyCouple_release(_pointer);
			_pointer = 0;
		}

		public Allergy Allergy {
			get { 
				int p = CommonNameGroupAllergyCouple_getAllergy(_pointer);
				// Handle 0 means no linked allergy, and the property gives null. Every read builds
				// a new Allergy, so two reads return two distinct objects.
				if (p != 0)
				{
					return new Allergy(p);
				}
				return null;
			}
		}

		public Allergy AllergyLinked {
			get { 
				int p = CommonNameGroupAllergyCouple_getAllergyLinked(_pointer);
				// The same zero-to-null rule applies to the linked allergy.
				if (p != 0)
				{
					return new Allergy(p);
				}
				return null;
			}
		}

		public Allergy AllergyPatient {
			get { 
				int p = CommonNameGroupAllergyCouple_getAllergyPatient(_pointer);
				// The same zero-to-null rule applies to the patient allergy.
				if (p != 0)
				{
					return new Allergy(p);
				}
				return null;
			}
		}

		public CommonNameGroup CommonNameGroup {
			get { 
				int p = CommonNameGroupAllergyCouple_getCommonNameGroup(_pointer);
				// The same zero-to-null rule applies to the group.
				if (p != 0)
				{
					return new CommonNameGroup(p);
				}
				return null;
			}
		}

		public Molecule Molecule {
			get { 
				int p = CommonNameGroupAllergyCouple_getMolecule(_pointer);
				// The same zero-to-null rule applies to the molecule.
				if (p != 0)
				{
					return new Molecule(p);
				}
				return null;
			}
		}

		public SubstanceType Type {
			get { 
				return CommonNameGroupAllergyCouple_getType(_pointer);
			}
		}

	}
}
