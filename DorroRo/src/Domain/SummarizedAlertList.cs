/*
 * Presents a native list of alert summaries as SummarizedAlert objects. The constructor passes the
 * list handle and the native item, count and release functions to the base class. GetInstance
 * wraps each item handle.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SummarizedAlertList Class.
/// 
/// </summary>
public class SummarizedAlertList : AbstractDalverexList<SummarizedAlert> 
{


    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlertList_getItem")]
    internal static extern int SummarizedAlertList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlertList_getCount")]
    internal static extern int SummarizedAlertList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlertList_release")]
    internal static extern void SummarizedAlertList_release(int list);

	/// <summary>
	/// The base class is given the native functions as method groups; this class holds no items
	/// itself.
	/// </summary>
	internal SummarizedAlertList(int pointer) : base(pointer, SummarizedAlertList_getItem, SummarizedAlertList_getCount, SummarizedAlertList_release) {}

	internal override SummarizedAlert GetInstance(int value) 
    { 
        // Each SummarizedAlert made here frees its own item handle when finalized or disposed.
        return new SummarizedAlert(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Zero only after releasing, since the release call needs the live handle.
        SummarizedAlertList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
