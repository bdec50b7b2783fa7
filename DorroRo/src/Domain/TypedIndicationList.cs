/*
 * Presents a native list of typed indications as TypedIndication objects. The base class receives
 * the list handle with the native item, count and release functions. GetInstance wraps each item
 * handle, and Dispose frees the native list.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// TypedIndicationList Class.
/// 
/// </summary>
public class TypedIndicationList : AbstractDalverexList<TypedIndication> 
{


    [DllImport("dorroro.dll", EntryPoint = "TypedIndicationList_getItem")]
    internal static extern int TypedIndicationList_getItem(int list, int index);

    [DllImport("dorroro.dll", EntryPoint = "TypedIndicationList_getCount")]
    internal static extern int TypedIndicationList_getCount(int list);

    [DllImport("dorroro.dll", EntryPoint = "TypedIndicationList_release")]
    internal static extern void TypedIndicationList_release(int list);

	/// <summary>
	/// The native functions are passed as method groups; this class stores no items or count
	/// itself.
	/// </summary>
	internal TypedIndicationList(int pointer) : base(pointer, TypedIndicationList_getItem, TypedIndicationList_getCount, TypedIndicationList_release) {}

	internal override TypedIndication GetInstance(int value) 
    { 
        return new TypedIndication(value); 
    }

    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Release first while the handle is valid, then zero it so later calls receive 0.
        TypedIndicationList_release(_pointer);
        _pointer = 0;
    }
}

} // namespace DorroRo.Domain
