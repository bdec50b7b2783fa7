/*
 * Presents a native list of comment and surveillance pairs as SurveillanceCommentCouple objects.
 * The base class gets the list handle with the native item, count and release functions.
 * SurveillanceService returns this list from both of its searches when the native handle is
 * non-zero, and null otherwise.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SurveillanceCommentCoupleList Class.
/// 
/// </summary>
public class SurveillanceCommentCoupleList : AbstractDalverexList<SurveillanceCommentCouple> 
{


    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCoupleList_getItem")]
    internal static extern int SurveillanceCommentCoupleList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCoupleList_getCount")]
    internal static extern int SurveillanceCommentCoupleList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCoupleList_release")]
    internal static extern void SurveillanceCommentCoupleList_release(int list);

	/// <summary>
	/// The native functions are passed as method groups, so lookup and counting go through the base
	/// class.
	/// </summary>
	internal SurveillanceCommentCoupleList(int pointer) : base(pointer, SurveillanceCommentCoupleList_getItem, SurveillanceCommentCoupleList_getCount, SurveillanceCommentCoupleList_release) {}

	internal override SurveillanceCommentCouple GetInstance(int value) 
    { 
        // Each SurveillanceCommentCouple made here frees its own item handle when finalized or
        // disposed.
        return new SurveillanceCommentCouple(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // The release needs the live handle, so zeroing must follow it.
        SurveillanceCommentCoupleList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
