/*
 * Looks up CompositeId values by string key in a native map held by an int handle. The handle is
 * kept directly rather than through DalverexBean, and the finalizer releases it.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain {
public class StringAndCompositeIdMap {

	internal StringAndCompositeIdMap(int pointer)
	{
		_pointer = pointer;
	}

	~StringAndCompositeIdMap() {
		StringAndCompositeIdMap_release(_pointer);
	}

	private int _pointer;

	internal StringAndCompositeIdMap GetInstance(int value)
	{
		return new StringAndCompositeIdMap(value);
	}

	[DllImport("dorroro.dll")]
	private static extern int	StringAndCompositeIdMap_getValueForKey(int map, [MarshalAs(UnmanagedType.LPStr)] string key);

	[DllImport("dorroro.dll")]
	internal static extern void	StringAndCompositeIdMap_release(int map);

	public CompositeId	this[string key] {
		get {
			// The key is passed to the native side as an ANSI C string. A returned handle of 0
			// means the key has no value, and the indexer returns null.
			int	p = StringAndCompositeIdMap_getValueForKey(_pointer, key);

			if (p != 0) {
				return new CompositeId(p);
			} else {
				return null;
			}
		}}
}
}
