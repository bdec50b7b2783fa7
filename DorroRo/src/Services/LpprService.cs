/*
 * Forwards Lppr searches and hierarchy queries to dorroro.dll and wraps the resulting native
 * handles. Every call passes the vapi handle that GetInstance stores. Collection arguments are
 * copied into an int array and sent with their length. Each method returns null when the native
 * side answers 0, and otherwise wraps the handle in a domain object.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
public class LpprService : AbstractDalverexService<LpprService> {

	private int vapi;
	/// <summary>
	/// Stores the handle and returns this same instance, so the service works against whichever
	/// handle was passed last.
	/// </summary>
	internal override LpprService	GetInstance(int vapi)
	{
		this.vapi = vapi;

		return this;
	}

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_decompositionPackByPackIds(int vapi, int[] packageIds, int npackageIds);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_getAllChildren(int vapi, int id);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_getAllParents(int vapi, int id);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_getChildren(int vapi, int id);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_getClassificationRootNode(int vapi);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_getParent(int vapi, int id);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_getReimbursementSchedule(int vapi, int[] lpprIds, int nlpprIds, ReimbursementScheduleFilter reimbursementScheduleFilter);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_searchByCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string code);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_searchById(int vapi, int lpprId);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_searchByName(int vapi, [MarshalAs(UnmanagedType.LPStr)] string lpprName);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_searchByPackId(int vapi, int packId);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_searchByPackIds(int vapi, int[] ids, int nids);

	[DllImport("dorroro.dll")]
	private static extern int	LpprService_searchByPartialCode(int vapi, [MarshalAs(UnmanagedType.LPStr)] string prefix);

	public PackageLpprListCoupleSimplifiedList	DecompositionPackByPackIds(IEnumerable<int> packageIds)
	{
		int	p;
		// Copying into an array lets the native call get a contiguous buffer with an explicit
		// count; three ids give an array of length 3. A null sequence makes the List constructor
		// throw ArgumentNullException, and an empty one sends length 0.
		int[]	u = new List<int>(packageIds).ToArray();

		p = LpprService_decompositionPackByPackIds(vapi, u, u.Length);
		if (p != 0) {
			return new PackageLpprListCoupleSimplifiedList(p);
		} else {
			return null;
		}
	}

	public LpprList	GetAllChildren(int id)
	{
		// Any native result other than 0 is treated as a valid list handle.
		int	p = LpprService_getAllChildren(vapi, id);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	public LpprList	GetAllParents(int id)
	{
		int	p = LpprService_getAllParents(vapi, id);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	public LpprList	GetChildren(int id)
	{
		int	p = LpprService_getChildren(vapi, id);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	/// <summary>
	/// Needs only the service handle and returns the root Lppr, or null when the native side gives
	/// back 0.
	/// </summary>
	public Lppr	GetClassificationRootNode()
	{
		int	p = LpprService_getClassificationRootNode(vapi);
		if (p != 0) {
			return new Lppr(p);
		} else {
			return null;
		}
	}

	public Lppr	GetParent(int id)
	{
		int	p = LpprService_getParent(vapi, id);
		if (p != 0) {
			return new Lppr(p);
		} else {
			return null;
		}
	}

	public LpprReimbursementCoupleList	GetReimbursementSchedule(IEnumerable<int> lpprIds, ReimbursementScheduleFilter reimbursementScheduleFilter)
	{
		int	p;
		int[]	u = new List<int>(lpprIds).ToArray();

		// The filter is passed through to the native call as it is, together with the id array and
		// its length.
		p = LpprService_getReimbursementSchedule(vapi, u, u.Length, reimbursementScheduleFilter);
		if (p != 0) {
			return new LpprReimbursementCoupleList(p);
		} else {
			return null;
		}
	}

	public LpprList	SearchByCode(string code)
	{
		// The code is marshalled as an ANSI C string, so characters outside the ANSI code page may
		// not reach the native search intact.
		int	p = LpprService_searchByCode(vapi, code);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	public Lppr	SearchById(int lpprId)
	{
		// A result of 0 means no match, and the method returns null.
		int	p = LpprService_searchById(vapi, lpprId);
		if (p != 0) {
			return new Lppr(p);
		} else {
			return null;
		}
	}

	public LpprList	SearchByName(string lpprName)
	{
		int	p = LpprService_searchByName(vapi, lpprName);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	public LpprList	SearchByPackId(int packId)
	{
		int	p = LpprService_searchByPackId(vapi, packId);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	public LpprList	SearchByPackIds(IEnumerable<int> ids)
	{
		int	p;
		int[]	u = new List<int>(ids).ToArray();

		// Works like DecompositionPackByPackIds: the ids are copied into an array and sent
		// together with its length.
		p = LpprService_searchByPackIds(vapi, u, u.Length);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}

	public LpprList	SearchByPartialCode(string prefix)
	{
		// The prefix is passed as an ANSI string, and a zero result gives null instead of an empty
		// list.
		int	p = LpprService_searchByPartialCode(vapi, prefix);
		if (p != 0) {
			return new LpprList(p);
		} else {
			return null;
		}
	}
}
}
