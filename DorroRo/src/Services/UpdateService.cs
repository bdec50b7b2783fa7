using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
	/// <summary>
	/// Handles checking for, downloading and installing database updates through the native
	/// library.
	/// </summary>
	public class UpdateService : AbstractDalverexService<UpdateService>
	{
		[DllImport("dorroro.dll")]
		static extern int UpdateService_checkUpdate(int vapi);

		[DllImport("dorroro.dll")]
		static extern bool UpdateService_downloadUpdate(int vapi);

		[DllImport("dorroro.dll")]
		static extern int UpdateService_getUpdateInfo(int vapi);

		[DllImport("dorroro.dll")]
		static extern bool UpdateService_installUpdate(int vapi);

		private int vapi;

		internal override UpdateService GetInstance(int vapi)
		{
			this.vapi = vapi;
			return this;
		}

		/// <summary>
		/// Check if there is any update<br/>
		///<br/>
		/// Call :<br/>
		///		GET /update/checkupdate?date=[date format : 2012-06-01 21:03:08]
		/// </summary>
		/// <returns>A status and a list of available </returns>
		public Update CheckUpdate()
		{
			// A zero handle means no update information was returned, so the caller gets null.
			int instance = UpdateService_checkUpdate(vapi);
			if (instance != 0) return new Update(instance);
			else return null;
		}

		/// <summary>
		/// Start downloading update
		/// </summary>
		/// <returns>true if download was successfully started</returns>
		public bool DownloadUpdate()
		{
			// Returns as soon as the download has been started; poll GetUpdateInfo to follow its
			// progress.
			var result = UpdateService_downloadUpdate(vapi);
			return result;
		}

		/// <summary>
		/// Get update info (progression of the dowload)
		/// </summary>
		/// <returns>UpdateInfo object</returns>
		public UpdateInfo GetUpdateInfo()
		{
			// Each call returns a new snapshot that must be polled again to see progress.
			int instance = UpdateService_getUpdateInfo(vapi);
			if (instance != 0) return new UpdateInfo(instance);
			else return null;
		}

		/// <summary>
		/// Install downloaded update
		/// </summary>
		/// <returns>true if install was successfully started</returns>
		public bool InstallUpdate()
		{
			// The boolean only says whether installation was started, as stated in the summary
			// above.
			var result = UpdateService_installUpdate(vapi);
			return result;
		}

	}

}
