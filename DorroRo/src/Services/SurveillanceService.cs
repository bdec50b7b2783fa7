using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;
using DorroRo.Services;

namespace DorroRo.Services
{
//====================================================================
/// <summary>
/// SurveillanceService Class.
/// 
/// </summary>
public class SurveillanceService : AbstractDalverexService<SurveillanceService> 
{

    /// <summary>
    /// Native context handle set by GetInstance and passed to both searches.
    /// </summary>
    private int vapi;


    [DllImport("dorroro.dll", EntryPoint = "SurveillanceService_searchByCommonNameGroupId")]
    private static extern int SurveillanceService_searchByCommonNameGroupId(int vapi, int commonNameGroupId);

    [DllImport("dorroro.dll", EntryPoint = "SurveillanceService_searchByProductId")]
    private static extern int SurveillanceService_searchByProductId(int vapi, int productId);


    /// <summary>
    /// Stores the handle and returns the same instance, so a later call replaces the handle for all
    /// holders.
    /// </summary>
    internal override SurveillanceService GetInstance(int vapi) 
	{

        this.vapi = vapi;
        return this;
    }


	/// <summary>
	/// Search for complementary monitoring by common name group id.
	/// </summary>
	/// <param name="commonNameGroupId"> commonNameGroupId</param>
	/// <returns>The SurveillanceCommentCouple list.</returns>
	public SurveillanceCommentCoupleList SearchByCommonNameGroupId(int commonNameGroupId) 
	{

		// A zero handle from the search is returned as null, not as an empty list.
		int ret = SurveillanceService_searchByCommonNameGroupId(vapi, commonNameGroupId);

		if (ret != 0) 
		{

			return new SurveillanceCommentCoupleList(ret);
		} 
		else 
		{

			return null;
		}
	}

	/// <summary>
	/// Search for complementary monitoring by product id.
	/// </summary>
	/// <param name="productId"> productId</param>
	/// <returns>The SurveillanceCommentCouple list.</returns>
	public SurveillanceCommentCoupleList SearchByProductId(int productId) 
	{

		// A product search returns couples of the same shape as the group search; zero gives null.
		int ret = SurveillanceService_searchByProductId(vapi, productId);

		if (ret != 0) 
		{

			return new SurveillanceCommentCoupleList(ret);
		} 
		else 
		{

			return null;
		}
	}

}

} // namespace DorroRo.Services
