using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;
using DorroRo.Services;

namespace DorroRo.Services
{
//====================================================================
/// <summary>
/// SmrService Class.
/// 
/// </summary>
public class SmrService : AbstractDalverexService<SmrService> 
{

    /// <summary>
    /// Native context handle stored by GetInstance; every call below passes it through.
    /// </summary>
    private int vapi;


    [DllImport("dorroro.dll", EntryPoint = "SmrService_getSmrAsmrAsHTML")]
    private static extern IntPtr SmrService_getSmrAsmrAsHTML(int vapi, int productId);

    [DllImport("dorroro.dll", EntryPoint = "SmrService_searchByProductId")]
    private static extern int SmrService_searchByProductId(int vapi, int productId);


    /// <summary>
    /// Returns this same object after storing the handle, so a later call with another handle
    /// replaces it for every holder of the instance.
    /// </summary>
    internal override SmrService GetInstance(int vapi) 
	{

        this.vapi = vapi;
        return this;
    }


	/// <summary>
	/// get smr or asmr as html
	/// </summary>
	/// <param name="productId"> id</param>
	/// <returns>The string</returns>
	public string GetSmrAsmrAsHTML(int productId) 
	{

		string result;
		IntPtr ret = SmrService_getSmrAsmrAsHTML(vapi, productId);
		// A null pointer from the native call means no HTML, and it is returned as an empty string
		// rather than null.
		if (IntPtr.Zero !=ret) 
		{
			// The text is copied into a managed string first, because the native buffer is
			// released on the next line.
			result = Marshal.PtrToStringAnsi(ret);
			ProductLine.String_release(ret);
		}
		else
		{
			result = "";
		}
		return result;
	}

	/// <summary>
	/// get smr's
	/// Search the SMRs related to a product.
	/// </summary>
	/// <param name="productId"> id</param>
	/// <returns>The Smr list.</returns>
	public SmrList SearchByProductId(int productId) 
	{

		// A zero handle means no list was produced, so callers get null rather than an empty list.
		int ret = SmrService_searchByProductId(vapi, productId);

		if (ret != 0) 
		{

			return new SmrList(ret);
		} 
		else 
		{

			return null;
		}
	}

}

} // namespace DorroRo.Services
