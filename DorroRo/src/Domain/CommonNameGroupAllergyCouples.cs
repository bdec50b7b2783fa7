/*
 * Bridges a native allergy-couples object and a native list of such objects into managed code. The
 * bean's three properties each return a new CommonNameGroupAllergyCoupleList around the handle an
 * export gives, with no zero check, so a read never yields null. The list type passes its getItem,
 * getCount and release exports to AbstractDalverexList and turns each item handle into a bean
 * through GetInstance. Both types release their handle in Dispose and then set the field to zero.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	/// <summary>
	/// Wraps a native handle held as an int; each property getter calls into dorroro.dll with that
	/// handle, so it must not be used after Dispose sets it to zero.
	/// </summary>
	public class CommonNameGroupAllergyCouples : DalverexBean
	{

		internal CommonNameGroupAllergyCouples(int pointer) : base(pointer)
		{ }

		/// <summary>
		/// Runs at collection time and releases whatever _pointer holds then, which is 0 if Dispose
		/// already ran.
		/// </summary>
		~CommonNameGroupAllergyCouples()
		{
			CommonNameGroupAllergyCouples_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupAllergyCouples_release(_pointer);
			// Zeroing the field stops the old handle from being passed to release a second time; a
			// later finalizer run passes 0 instead.
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouples_getActiveExcipientAllergyAlerts")]
		internal static extern int CommonNameGroupAllergyCouples_getActiveExcipientAllergyAlerts(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouples_getActivePrincipleAllergyAlerts")]
		internal static extern int CommonNameGroupAllergyCouples_getActivePrincipleAllergyAlerts(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouples_getOthersExcipientAllergyAlerts")]
		internal static extern int CommonNameGroupAllergyCouples_getOthersExcipientAllergyAlerts(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouples_release")]
		internal static extern void CommonNameGroupAllergyCouples_release(int list);

		/// <summary>
		/// Each read calls the export again and builds a new wrapper, so reading this property
		/// twice yields two separate list objects.
		/// </summary>
		public CommonNameGroupAllergyCoupleList ActiveExcipientAllergyAlerts
		{
			get
			{
				return new CommonNameGroupAllergyCoupleList(CommonNameGroupAllergyCouples_getActiveExcipientAllergyAlerts(_pointer));
			}
		}
		public CommonNameGroupAllergyCoupleList ActivePrincipleAllergyAlerts
		{
			get
			{
				return new CommonNameGroupAllergyCoupleList(CommonNameGroupAllergyCouples_getActivePrincipleAllergyAlerts(_pointer));
			}
		}
		public CommonNameGroupAllergyCoupleList OthersExcipientAllergyAlerts
		{
			get
			{
				return new CommonNameGroupAllergyCoupleList(CommonNameGroupAllergyCouples_getOthersExcipientAllergyAlerts(_pointer));
			}
		}


	};

	public class CommonNameGroupAllergyCouplesList : AbstractDalverexList<CommonNameGroupAllergyCouples>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouplesList_getItem")]
		internal static extern int CommonNameGroupAllergyCouplesList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouplesList_getCount")]
		internal static extern int CommonNameGroupAllergyCouplesList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupAllergyCouplesList_release")]
		internal static extern void CommonNameGroupAllergyCouplesList_release(int list);

		internal CommonNameGroupAllergyCouplesList(int pointer) : base(pointer, CommonNameGroupAllergyCouplesList_getItem, CommonNameGroupAllergyCouplesList_getCount, CommonNameGroupAllergyCouplesList_release)
		{ }

		/// <summary>
		/// Turns an item handle into a bean; that bean's finalizer releases the handle, so each
		/// returned item carries its own release.
		/// </summary>
		internal override CommonNameGroupAllergyCouples GetInstance(int value)
		{
			return new CommonNameGroupAllergyCouples(value);
		}

		public void Dispose()
		{
			CommonNameGroupAllergyCouplesList_release(_pointer);
			_pointer = 0;
		}

	}
}
