/*
 * Gives managed access to a full native record for one common-name group through dorroro.dll,
 * reading each part on demand with the int handle in _pointer. Single-object parts
 * (CommonNameGroup, Drugs, Galenic, Units) return null for a zero handle and a new wrapper
 * otherwise. List parts (ATC classes, compositions, both indication lists, indicators) always wrap
 * the returned handle in a new list object. Nothing is cached, so every property read is a fresh
 * native call, and a list type exposes many such records through AbstractDalverexList.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class CommonNameGroupFull : DalverexBean
	{

		internal CommonNameGroupFull(int pointer) : base(pointer)
		{ }

		~CommonNameGroupFull()
		{
			// Releases whatever _pointer holds when collected; after Dispose that is 0.
			CommonNameGroupFull_release(_pointer);
		}

		public void Dispose()
		{
			CommonNameGroupFull_release(_pointer);
			_pointer = 0;
		}
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getAtcClasses")]
		internal static extern int CommonNameGroupFull_getAtcClasses(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getCommonNameGroup")]
		internal static extern int CommonNameGroupFull_getCommonNameGroup(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getCommonNameGroupCompositions")]
		internal static extern int CommonNameGroupFull_getCommonNameGroupCompositions(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getDrugs")]
		internal static extern int CommonNameGroupFull_getDrugs(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getGalenic")]
		internal static extern int CommonNameGroupFull_getGalenic(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getIndications")]
		internal static extern int CommonNameGroupFull_getIndications(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getIndicationsNoAMM")]
		internal static extern int CommonNameGroupFull_getIndicationsNoAMM(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getIndicators")]
		internal static extern int CommonNameGroupFull_getIndicators(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_getUnits")]
		internal static extern int CommonNameGroupFull_getUnits(int instance);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFull_release")]
		internal static extern void CommonNameGroupFull_release(int list);

		public AtcList AtcClasses
		{
			get
			{
				// Returns a list wrapper even for a zero handle; only the single-object properties
				// below map zero to null.
				return new AtcList(CommonNameGroupFull_getAtcClasses(_pointer));
			}
		}
		public CommonNameGroup CommonNameGroup
		{
			get
			{
				int p = CommonNameGroupFull_getCommonNameGroup(_pointer);
				return p == 0 ? null : new CommonNameGroup(p);
			}
		}
		public CommonNameGroupCompositionList CommonNameGroupCompositions
		{
			get
			{
				// The compositions come back as a CommonNameGroupCompositionList, whose items are
				// CommonNameGroupComposition beans with their own finalizers.
				return new CommonNameGroupCompositionList(CommonNameGroupFull_getCommonNameGroupCompositions(_pointer));
			}
		}
		public Drugs Drugs
		{
			get
			{
				// Zero from the export means no Drugs object, so null is returned and callers must
				// check before use.
				int p = CommonNameGroupFull_getDrugs(_pointer);
				return p == 0 ? null : new Drugs(p);
			}
		}
		public Galenic Galenic
		{
			get
			{
				// The same zero-to-null rule applies here: Galenic is null whenever the export
				// gives 0.
				int p = CommonNameGroupFull_getGalenic(_pointer);
				return p == 0 ? null : new Galenic(p);
			}
		}
		public IndicationList Indications
		{
			get
			{
				return new IndicationList(CommonNameGroupFull_getIndications(_pointer));
			}
		}
		public TypedIndicationList IndicationsNoAMM
		{
			get
			{
				return new TypedIndicationList(CommonNameGroupFull_getIndicationsNoAMM(_pointer));
			}
		}
		public IndicatorList Indicators
		{
			get
			{
				return new IndicatorList(CommonNameGroupFull_getIndicators(_pointer));
			}
		}
		public Unit Units
		{
			get
			{
				// Returns a single Unit wrapper, or null when the export gives 0.
				int p = CommonNameGroupFull_getUnits(_pointer);
				return p == 0 ? null : new Unit(p);
			}
		}


	};

	public class CommonNameGroupFullList : AbstractDalverexList<CommonNameGroupFull>
	{
		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFullList_getItem")]
		internal static extern int CommonNameGroupFullList_getItem(int list, int index);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFullList_getCount")]
		internal static extern int CommonNameGroupFullList_getCount(int list);

		[DllImport("dorroro.dll", EntryPoint = "CommonNameGroupFullList_release")]
		internal static extern void CommonNameGroupFullList_release(int list);

		internal CommonNameGroupFullList(int pointer) : base(pointer, CommonNameGroupFullList_getItem, CommonNameGroupFullList_getCount, CommonNameGroupFullList_release)
		{ }

		/// <summary>
		/// Each item handle becomes a new CommonNameGroupFull bean, whose finalizer releases it.
		/// </summary>
		internal override CommonNameGroupFull GetInstance(int value)
		{
			return new CommonNameGroupFull(value);
		}

		/// <summary>
		/// Releases the outer list and clears the handle; item beans keep their own release paths.
		/// </summary>
		public void Dispose()
		{
			CommonNameGroupFullList_release(_pointer);
			_pointer = 0;
		}

	}
}
