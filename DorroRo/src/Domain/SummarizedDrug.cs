using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SummarizedDrug Class.
///  Drug Summary details.
/// </summary>
public class SummarizedDrug : DalverexBean 
{


    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrug_getId")]
    internal static extern int SummarizedDrug_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrug_getName")]
    internal static extern IntPtr SummarizedDrug_getName(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrug_getType")]
    internal static extern DrugType SummarizedDrug_getType(int instance);

    /// <summary>
    /// The flag comes back as a native char, with zero meaning false.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrug_isSafetyAlert")]
    internal static extern char SummarizedDrug_isSafetyAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SummarizedDrug_release")]
    internal static extern void SummarizedDrug_release(int list);

	internal SummarizedDrug(int pointer) : base(pointer) {}

	/// <summary>
	/// The finalizer frees the native drug record when Dispose was skipped.
	/// </summary>
	~SummarizedDrug() 
	{
		SummarizedDrug_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // The handle is zeroed after release so the wrapper holds no freed record.
        SummarizedDrug_release(_pointer);
        _pointer = 0;
    }

    /// <summary>
    /// Gets the id
    /// </summary>
    /// <value>The int</value>
    public int Id 
    {
        get 
		{
			return SummarizedDrug_getId(_pointer);
		}

    }

    /// <summary>
    /// Gets the name
    /// </summary>
    /// <value>The string</value>
    public string Name 
    {
        get 
		{
			return Marshal.PtrToStringAnsi(SummarizedDrug_getName(_pointer));
		}

    }
    /// <summary>
    /// Gets the type
    /// </summary>
    /// <value>The DrugType</value>
    public DrugType Type 
    {
        get 
		{
			// The drug type is marshalled directly as the DrugType enum from the native value.
			return SummarizedDrug_getType(_pointer);
		}

    }

    /// <summary>
    /// Gets the safetyAlert
    /// </summary>
    /// <value>The bool</value>
    public bool SafetyAlert 
    {
        get 
		{
			// Any non-zero char counts as true, not just a value of 1.
			return SummarizedDrug_isSafetyAlert(_pointer) != '\0';
		}

    }

}

} // namespace DorroRo.Domain
