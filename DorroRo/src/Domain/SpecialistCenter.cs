using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SpecialistCenter Class.
///  Specialist center details.
/// </summary>
public class SpecialistCenter : DalverexBean 
{


    /// <summary>
    /// The accessors query the native record on every read, so values always come from native
    /// memory.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "SpecialistCenter_getId")]
    internal static extern int SpecialistCenter_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SpecialistCenter_getName")]
    internal static extern IntPtr SpecialistCenter_getName(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SpecialistCenter_release")]
    internal static extern void SpecialistCenter_release(int list);

	internal SpecialistCenter(int pointer) : base(pointer) {}

	/// <summary>
	/// When Dispose was not called, the finalizer frees the native record during garbage
	/// collection.
	/// </summary>
	~SpecialistCenter() 
	{
		SpecialistCenter_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Zeroing the handle after release leaves this wrapper holding no native record.
        SpecialistCenter_release(_pointer);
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
			return SpecialistCenter_getId(_pointer);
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
			return Marshal.PtrToStringAnsi(SpecialistCenter_getName(_pointer));
		}

    }

}

} // namespace DorroRo.Domain
