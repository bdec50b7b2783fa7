/*
 * Presents a native list of surveillance entries as Surveillance objects. The constructor hands
 * the list handle and the native item, count and release functions to the base class. GetInstance
 * wraps each item handle.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SurveillanceList Class.
/// 
/// </summary>
public class SurveillanceList : AbstractDalverexList<Surveillance> 
{


    [DllImport("dorroro.dll", EntryPoint = "SurveillanceList_getItem")]
    internal static extern int SurveillanceList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceList_getCount")]
    internal static extern int SurveillanceList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceList_release")]
    internal static extern void SurveillanceList_release(int list);

	internal SurveillanceList(int pointer) : base(pointer, SurveillanceList_getItem, SurveillanceList_getCount, SurveillanceList_release) {}

	internal override Surveillance GetInstance(int value) 
    { 
        // Surveillance's finalizer calls Surveillance_release on the handle wrapped here.
        return new Surveillance(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Release while the handle is live, then zero it so the wrapper keeps no freed handle.
        SurveillanceList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
