/*
 * Reads a native alert summary through seven getters, one per alert category, each a direct call
 * on the instance handle in _pointer. The handle is freed either by Dispose, which also zeroes it,
 * or by the finalizer when the object is collected. Unlike the string or object getters in other
 * beans, these values come straight back from the native call with no null check and no wrapping
 * in a new object.
 */
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SummarizedAlert Class.
///  Alert Summary details.
/// </summary>
public class SummarizedAlert : DalverexBean 
{


    /// <summary>
    /// The return is marshaled directly into SummarizedAllergyAlert, as are the six category
    /// getters below, so each declared return type has to match what the native function returns.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getAllergiesAlert")]
    internal static extern SummarizedAllergyAlert SummarizedAlert_getAllergiesAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getContraIndicationsAlert")]
    internal static extern SummarizedContraIndicationAlert SummarizedAlert_getContraIndicationsAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getInteractionsAlert")]
    internal static extern SummarizedInteractionAlert SummarizedAlert_getInteractionsAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getPhysicoChemicalAlert")]
    internal static extern SummarizedPhysicoChemicalAlert SummarizedAlert_getPhysicoChemicalAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getPosologyAlert")]
    internal static extern SummarizedPosologyAlert SummarizedAlert_getPosologyAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getPrecautionsAlert")]
    internal static extern SummarizedPrecautionAlert SummarizedAlert_getPrecautionsAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_getRedundantInteractionsAlert")]
    internal static extern SummarizedRedundantInteractionAlert SummarizedAlert_getRedundantInteractionsAlert(int instance);

    /// <summary>
    /// The parameter is named list, but it receives this bean's instance handle.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "SummarizedAlert_release")]
    internal static extern void SummarizedAlert_release(int list);

	/// <summary>
	/// The handle goes to the base constructor; this constructor makes no native call.
	/// </summary>
	internal SummarizedAlert(int pointer) : base(pointer) {}

	/// <summary>
	/// The finalizer frees whatever handle _pointer holds when it runs; after Dispose, that value
	/// is 0.
	/// </summary>
	~SummarizedAlert() 
	{
		SummarizedAlert_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Release must come first because it needs the live handle; zeroing afterwards leaves 0
        // for any later call, the finalizer included.
        SummarizedAlert_release(_pointer);
        _pointer = 0;
    }
    /// <summary>
    /// Gets the allergiesAlert
    /// </summary>
    /// <value>The SummarizedAllergyAlert</value>
    public SummarizedAllergyAlert AllergiesAlert 
    {
        get 
		{
			// Each read makes a fresh native call, and the result is not cached on this object.
			return SummarizedAlert_getAllergiesAlert(_pointer);
		}

    }
    /// <summary>
    /// Gets the contraIndicationsAlert
    /// </summary>
    /// <value>The SummarizedContraIndicationAlert</value>
    public SummarizedContraIndicationAlert ContraIndicationsAlert 
    {
        get 
		{
			return SummarizedAlert_getContraIndicationsAlert(_pointer);
		}

    }
    /// <summary>
    /// Gets the interactionsAlert
    /// </summary>
    /// <value>The SummarizedInteractionAlert</value>
    public SummarizedInteractionAlert InteractionsAlert 
    {
        get 
		{
			return SummarizedAlert_getInteractionsAlert(_pointer);
		}

    }
    /// <summary>
    /// Gets the physicoChemicalAlert
    /// </summary>
    /// <value>The SummarizedPhysicoChemicalAlert</value>
    public SummarizedPhysicoChemicalAlert PhysicoChemicalAlert 
    {
        get 
		{
			return SummarizedAlert_getPhysicoChemicalAlert(_pointer);
		}

    }
    /// <summary>
    /// Gets the posologyAlert
    /// </summary>
    /// <value>The SummarizedPosologyAlert</value>
    public SummarizedPosologyAlert PosologyAlert 
    {
        get 
		{
			return SummarizedAlert_getPosologyAlert(_pointer);
		}

    }
    /// <summary>
    /// Gets the precautionsAlert
    /// </summary>
    /// <value>The SummarizedPrecautionAlert</value>
    public SummarizedPrecautionAlert PrecautionsAlert 
    {
        get 
		{
			return SummarizedAlert_getPrecautionsAlert(_pointer);
		}

    }
    /// <summary>
    /// Gets the redundantInteractionsAlert
    /// </summary>
    /// <value>The SummarizedRedundantInteractionAlert</value>
    public SummarizedRedundantInteractionAlert RedundantInteractionsAlert 
    {
        get 
		{
			return SummarizedAlert_getRedundantInteractionsAlert(_pointer);
		}

    }

}

} // namespace DorroRo.Domain
