using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// Ucd Class.
/// 
/// </summary>
public class Ucd : DalverexBean 
{


    [DllImport("dorroro.dll", EntryPoint = "Ucd_getCode13")]
    internal static extern IntPtr Ucd_getCode13(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getCode")]
    internal static extern IntPtr Ucd_getCode(int instance);

    /// <summary>
    /// The native flags are single chars, with zero meaning false.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "Ucd_getGhs")]
    internal static extern char Ucd_getGhs(int instance);

    /// <summary>
    /// Prices are single-precision floats passed through unchanged, with no rounding or currency
    /// handling.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "Ucd_getGhsPrice")]
    internal static extern float Ucd_getGhsPrice(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getId")]
    internal static extern int Ucd_getId(int instance);

    /// <summary>
    /// The market status is marshalled directly from the native value into the MarketStatus enum.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "Ucd_getMarketStatus")]
    internal static extern MarketStatus Ucd_getMarketStatus(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getMaxUcdRangePrice")]
    internal static extern float Ucd_getMaxUcdRangePrice(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getMinUcdRangePrice")]
    internal static extern float Ucd_getMinUcdRangePrice(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getName")]
    internal static extern IntPtr Ucd_getName(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getRetrocession")]
    internal static extern char Ucd_getRetrocession(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getRetrocessionPrice")]
    internal static extern float Ucd_getRetrocessionPrice(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_getSafetyAlert")]
    internal static extern char Ucd_getSafetyAlert(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Ucd_release")]
    internal static extern void Ucd_release(int list);

	internal Ucd(int pointer) : base(pointer) {}

	/// <summary>
	/// The finalizer frees the native record if the caller never disposed it.
	/// </summary>
	~Ucd() 
	{
		Ucd_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // The handle is zeroed after release so the wrapper holds no freed record.
        Ucd_release(_pointer);
        _pointer = 0;
    }

    /// <summary>
    /// Gets the code13
    /// </summary>
    /// <value>The string</value>
    public string Code13 
    {
        get 
		{
			// Code13 and Code are separate native fields, each copied from an ANSI string on every
			// read.
			return Marshal.PtrToStringAnsi(Ucd_getCode13(_pointer));
		}

    }

    /// <summary>
    /// Gets the code
    /// </summary>
    /// <value>The string</value>
    public string Code 
    {
        get 
		{
			return Marshal.PtrToStringAnsi(Ucd_getCode(_pointer));
		}

    }

    /// <summary>
    /// Gets the ghs
    /// </summary>
    /// <value>The bool</value>
    public bool Ghs 
    {
        get 
		{
			// Any non-zero char reads as true.
			return Ucd_getGhs(_pointer) != '\0';
		}

    }

    /// <summary>
    /// Gets the ghsPrice
    /// </summary>
    /// <value>The float</value>
    public float GhsPrice 
    {
        get 
		{
			// The GHS price is returned whether or not the Ghs flag is set; nothing here links the
			// two.
			return Ucd_getGhsPrice(_pointer);
		}

    }

    /// <summary>
    /// Gets the id
    /// </summary>
    /// <value>The int</value>
    public int Id 
    {
        get 
		{
			return Ucd_getId(_pointer);
		}

    }
    /// <summary>
    /// Gets the marketStatus
    /// </summary>
    /// <value>The MarketStatus</value>
    public MarketStatus MarketStatus 
    {
        get 
		{
			return Ucd_getMarketStatus(_pointer);
		}

    }

    /// <summary>
    /// Gets the maxUcdRangePrice
    /// </summary>
    /// <value>The float</value>
    public float MaxUcdRangePrice 
    {
        get 
		{
			// The minimum and maximum range prices are read separately, and their order is not
			// checked here.
			return Ucd_getMaxUcdRangePrice(_pointer);
		}

    }

    /// <summary>
    /// Gets the minUcdRangePrice
    /// </summary>
    /// <value>The float</value>
    public float MinUcdRangePrice 
    {
        get 
		{
			return Ucd_getMinUcdRangePrice(_pointer);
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
			return Marshal.PtrToStringAnsi(Ucd_getName(_pointer));
		}

    }

    /// <summary>
    /// Gets the retrocession
    /// </summary>
    /// <value>The bool</value>
    public bool Retrocession 
    {
        get 
		{
			// The retrocession flag follows the same rule, where any non-zero char is true.
			return Ucd_getRetrocession(_pointer) != '\0';
		}

    }

    /// <summary>
    /// Gets the retrocessionPrice
    /// </summary>
    /// <value>The float</value>
    public float RetrocessionPrice 
    {
        get 
		{
			// The retrocession price is returned whatever the Retrocession flag says.
			return Ucd_getRetrocessionPrice(_pointer);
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
			// The safety alert flag is a native char, and non-zero means true.
			return Ucd_getSafetyAlert(_pointer) != '\0';
		}

    }

}

} // namespace DorroRo.Domain
