/*
 * Pairs a comment with a surveillance entry read from native data. Comment and Id read directly
 * through the instance handle. Surveillance turns a returned handle into a Surveillance wrapper,
 * or yields null when the native side returns 0. Either Dispose or the finalizer frees the
 * instance handle.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// SurveillanceCommentCouple Class.
/// 
/// </summary>
public class SurveillanceCommentCouple : DalverexBean 
{


    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCouple_getComment")]
    internal static extern IntPtr SurveillanceCommentCouple_getComment(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCouple_getId")]
    internal static extern int SurveillanceCommentCouple_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCouple_getSurveillance")]
    internal static extern int SurveillanceCommentCouple_getSurveillance(int instance);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceCommentCouple_release")]
    internal static extern void SurveillanceCommentCouple_release(int list);

	internal SurveillanceCommentCouple(int pointer) : base(pointer) {}

	~SurveillanceCommentCouple() 
	{
		SurveillanceCommentCouple_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        SurveillanceCommentCouple_release(_pointer);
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
			// PtrToStringAnsi copies the native text into a new managed string and yields null for
			// a zero pointer.
			return Marshal.PtrToStringAnsi(SurveillanceCommentCouple_getComment(_pointer));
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
			return SurveillanceCommentCouple_getId(_pointer);
		}

    }
    /// <summary>
    /// Gets the surveillance
    /// </summary>
    /// <value>The Surveillance</value>
    public Surveillance Surveillance 
    {
        get 
		{
			// Every read creates a new Surveillance wrapper around the returned handle, and each
			// wrapper calls Surveillance_release on it when finalized.
			int ret = SurveillanceCommentCouple_getSurveillance(_pointer);

			// 0 means there is no linked surveillance; wrapping it would produce an object whose
			// getters all run on handle 0.
			if (ret != 0) 
			{
				return new Surveillance(ret);
			} 
			else 
			{
				return null;
			}
		}

    }

}

} // namespace DorroRo.Domain
