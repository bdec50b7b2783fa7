/*
 * Presents a native list of drug summaries as SummarizedDrug objects. The base class receives the
 * list handle with the native item, count and release functions. GetInstance wraps each item
 * handle, and Dispose frees the list.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SummarizedDrugList Class.
/// 
/// </summary>
public class SummarizedDrugList : AbstractDalverexList<SummarizedDrug> 
{


    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrugList_getItem")]
    internal static extern int SummarizedDrugList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrugList_getCount")]
    internal static extern int SummarizedDrugList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrugList_release")]
    internal static extern void SummarizedDrugList_release(int list);

	internal SummarizedDrugList(int pointer) : base(pointer, SummarizedDrugList_getItem, SummarizedDrugList_getCount, SummarizedDrugList_release) {}

	internal override SummarizedDrug GetInstance(int value) 
    { 
        // The SummarizedDrug made here releases this item handle through SummarizedDrug_release
        // when finalized or disposed.
        return new SummarizedDrug(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Release first while the handle is valid, then zero it so the wrapper no longer carries
        // it.
        SummarizedDrugList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
