/*
 * Presents a native list of SMR records as Smr objects. The base class receives the list handle
 * together with the native item, count and release functions, and GetInstance wraps each item
 * handle.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SmrList Class.
/// 
/// </summary>
public class SmrList : AbstractDalverexList<Smr> 
{


    [DllImport("dorroro.dll", EntryPoint = "SmrList_getItem")]
    internal static extern int SmrList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SmrList_getCount")]
    internal static extern int SmrList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SmrList_release")]
    internal static extern void SmrList_release(int list);

	internal SmrList(int pointer) : base(pointer, SmrList_getItem, SmrList_getCount, SmrList_release) {}

	internal override Smr GetInstance(int value) 
    { 
        // Each Smr made here has its own finalizer that calls Smr_release on the item handle it
        // was given.
        return new Smr(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // The release call needs the live list handle, so zeroing must follow it, never precede
        // it.
        SmrList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
