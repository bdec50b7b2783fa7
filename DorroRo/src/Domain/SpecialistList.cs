/*
 * Presents a native list of specialists as Specialist objects. The base class is given the list
 * handle with the native item, count and release functions. GetInstance wraps each item handle,
 * and Dispose frees the list.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SpecialistList Class.
/// 
/// </summary>
public class SpecialistList : AbstractDalverexList<Specialist> 
{


    [DllImport("dorroro.dll", EntryPoint = "SpecialistList_getItem")]
    internal static extern int SpecialistList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SpecialistList_getCount")]
    internal static extern int SpecialistList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SpecialistList_release")]
    internal static extern void SpecialistList_release(int list);

	internal SpecialistList(int pointer) : base(pointer, SpecialistList_getItem, SpecialistList_getCount, SpecialistList_release) {}

	internal override Specialist GetInstance(int value) 
    { 
        // The Specialist wrapper frees this item handle through Specialist_release when it is
        // finalized or disposed.
        return new Specialist(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Release first while the handle is live, then zero it so the wrapper keeps no freed
        // handle.
        SpecialistList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
