/*
 * Presents a native list of posology alerts as SimplePosologyAlert objects. The constructor hands
 * the list handle and the three native list functions to the base class. GetInstance wraps each
 * item handle, and Dispose frees the native list and clears the handle.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SimplePosologyAlertList Class.
/// 
/// </summary>
public class SimplePosologyAlertList : AbstractDalverexList<SimplePosologyAlert> 
{


    /// <summary>
    /// Native lookup of the item at an index, returned as a raw int handle that GetInstance wraps.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "SimplePosologyAlertList_getItem")]
    internal static extern int SimplePosologyAlertList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SimplePosologyAlertList_getCount")]
    internal static extern int SimplePosologyAlertList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SimplePosologyAlertList_release")]
    internal static extern void SimplePosologyAlertList_release(int list);

	/// <summary>
	/// The native functions are passed as method groups, so this class keeps no items or count of
	/// its own.
	/// </summary>
	internal SimplePosologyAlertList(int pointer) : base(pointer, SimplePosologyAlertList_getItem, SimplePosologyAlertList_getCount, SimplePosologyAlertList_release) {}

	internal override SimplePosologyAlert GetInstance(int value) 
    { 
        return new SimplePosologyAlert(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Release comes first because it needs the live handle; zeroing afterwards leaves the
        // wrapper holding 0 instead of a freed handle.
        SimplePosologyAlertList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
