using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// Specialist Class.
///  Specialist details.
/// </summary>
public class Specialist : DalverexBean 
{


    /// <summary>
    /// Id and name are read from the native record on each access and are not cached.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "Specialist_getId")]
    internal static extern int Specialist_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Specialist_getName")]
    internal static extern IntPtr Specialist_getName(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Specialist_release")]
    internal static extern void Specialist_release(int list);

	internal Specialist(int pointer) : base(pointer) {}

	/// <summary>
	/// The finalizer frees the native record when Dispose was never called.
	/// </summary>
	~Specialist() 
	{
		Specialist_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // After release the handle is zeroed so the wrapper no longer refers to freed memory.
        Specialist_release(_pointer);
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
			return Specialist_getId(_pointer);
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
			return Marshal.PtrToStringAnsi(Specialist_getName(_pointer));
		}

    }

}

} // namespace DorroRo.Domain
