/*
 * Presents a native molecule list as a typed list. The base class receives the list handle with
 * the native get-item, get-count and release functions, and GetInstance wraps each item handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class MoleculeList : AbstractDalverexList<Molecule> {

	internal MoleculeList(int pointer) : base (pointer, new GetItemDelegate (MoleculeList_getItem), new GetCountDelegate (MoleculeList_getCount), new ReleaseDelegate (MoleculeList_release))
	{}

	internal override Molecule GetInstance(int value)
	{
		// Each call builds a new Molecule around the item handle.
		return new Molecule(value);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	MoleculeList_getItem(int list, int index);

	[DllImport("dorroro.dll")]
	internal static extern int	MoleculeList_getCount(int list);

	[DllImport("dorroro.dll")]
	internal static extern void	MoleculeList_release(int list);

	public void	Dispose()
	{
		MoleculeList_release(_pointer);

		_pointer = 0;
	}
}
}
