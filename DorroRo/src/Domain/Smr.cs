using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// Smr Class.
///  SMR or ASMR details
/// </summary>
public class Smr : DalverexBean 
{


    /// <summary>
    /// Native strings are returned as raw pointers and read as ANSI text by the getters below.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "Smr_getComment")]
    internal static extern IntPtr Smr_getComment(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Smr_getDate")]
    internal static extern long Smr_getDate(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Smr_getDegree")]
    internal static extern SmrDegree Smr_getDegree(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Smr_getId")]
    internal static extern int Smr_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Smr_getUrl")]
    internal static extern IntPtr Smr_getUrl(int instance);

    [DllImport("dorroro.dll", EntryPoint = "Smr_release")]
    internal static extern void Smr_release(int list);

	internal Smr(int pointer) : base(pointer) {}

	/// <summary>
	/// The finalizer releases whatever handle is still held, so a wrapper that was never disposed
	/// still frees its native record.
	/// </summary>
	~Smr() 
	{
		Smr_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        // Setting the handle to zero leaves the finalizer releasing 0 rather than the same handle
        // a second time.
        Smr_release(_pointer);
        _pointer = 0;
    }

    /// <summary>
    /// Gets the comment
    /// </summary>
    /// <value>The string</value>
    public string Comment 
    {
        get 
		{
			return Marshal.PtrToStringAnsi(Smr_getComment(_pointer));
		}

    }

    /// <summary>
    /// Gets the date
    /// </summary>
    /// <value>The DateTime</value>
    public DateTime Date 
    {
        get 
		{
			// The native date is a count of seconds since the Unix epoch, and 0 means no date.
			long seconds = Smr_getDate(_pointer);
			// Zero maps to DateTime.MinValue; otherwise the result is UTC, for example 86400
			// seconds gives 2 January 1970 00:00 UTC.
			return seconds == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(seconds);
		}

    }

    /// <summary>
    /// Gets the degree
    /// </summary>
    /// <value>The SmrDegree</value>
    public SmrDegree Degree 
    {
        get 
		{
			return Smr_getDegree(_pointer);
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
			return Smr_getId(_pointer);
		}

    }

    /// <summary>
    /// Gets the url
    /// </summary>
    /// <value>The string</value>
    public string Url 
    {
        get 
		{
			return Marshal.PtrToStringAnsi(Smr_getUrl(_pointer));
		}

    }

}

} // namespace DorroRo.Domain
