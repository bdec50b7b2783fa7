/*
 * Presents a native list of specialist centers as SpecialistCenter objects. The constructor passes
 * the list handle and the native item, count and release functions to the base class. GetInstance
 * wraps each returned item handle.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SpecialistCenterList Class.
/// 
/// </summary>
public class SpecialistCenterList : AbstractDalverexList<SpecialistCenter> 
{


    [DllImport("dorroro.dll", EntryPoint = "SpecialistCenterList_getItem")]
    internal static extern int SpecialistCenterList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SpecialistCenterList_getCount")]
    internal static extern int SpecialistCenterList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SpecialistCenterList_release")]
    internal static extern void SpecialistCenterList_release(int list);

	/// <summary>
	/// The three native functions are passed as method groups; this class stores no items or count
	/// itself.
	/// </summary>
	internal SpecialistCenterList(int pointer) : base(pointer, SpecialistCenterList_getItem, SpecialistCenterList_getCount, SpecialistCenterList_release) {}

	internal override SpecialistCenter GetInstance(int value) 
    { 
        // SpecialistCenter's finalizer later calls SpecialistCenter_release on the handle wrapped
        // here.
        return new SpecialistCenter(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Zeroing after the release means any later call receives 0 rather than the freed list
        // handle.
        SpecialistCenterList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
