using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// Surveillance Class.
///  Complementary monitoring for a CommonNameGroup.
/// </summary>
public class Surveillance : DalverexBean 
{


    /// <summary>
    /// Id and name are read from native memory on every access.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "Surveillance_getId")]
    internal static extern int Surveillance_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Surveillance_getName")]
    internal static extern IntPtr Surveillance_getName(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Surveillance_release")]
    internal static extern void Surveillance_release(int list);

	internal Surveillance(int pointer) : base(pointer) {}

	/// <summary>
	/// If Dispose was not called, the finalizer still frees the native record.
	/// </summary>
	~Surveillance() 
	{
		Surveillance_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // After release the handle is zeroed so the wrapper no longer owns the record.
        Surveillance_release(_pointer);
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
			return Surveillance_getId(_pointer);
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
			return Marshal.PtrToStringAnsi(Surveillance_getName(_pointer));
		}

    }

}

} // namespace DorroRo.Domain
